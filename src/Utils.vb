Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class ClsUtils
    Public Overloads Function Quotient(ByVal X As Integer, ByVal Y As Integer) As Single
        ' Deal with the division by zero problem
        If (Y = 0) Then
            Quotient = 0
        Else
            ' "/" is floating division, so 7 and 2 give 3.5, not 3. A zero divisor gives 0 instead
            ' of an error.
            Quotient = X / Y
        End If
    End Function
    Public Function Clean_FileName(ByVal FileName As String) As String
        Dim Temp(), Cleaned() As String
        Dim i, clean As Integer
        Temp = Split(FileName.Replace("\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar)
        Cleaned = Split(FileName.Replace("\", IO.Path.DirectorySeparatorChar), IO.Path.DirectorySeparatorChar)
        clean = 0
        For i = 0 To UBound(Temp)
            Debug.Print(Temp(i))
            ' A ".." steps the write position back one, so the next segment overwrites the folder
            ' it cancels. One with no folder before it to cancel is kept.
            If Temp(i) = ".." AndAlso clean > 0 AndAlso Cleaned(clean - 1) <> ".." Then
                clean = clean - 1
            Else
                Cleaned(clean) = Temp(i)
                Debug.Print(Cleaned(clean))
                clean = clean + 1
            End If
        Next i

        ' VB sizes this array to clean + 1 elements, so the last one stays empty and Join ends the
        ' path with a trailing separator ("\" on Windows, "/" under Mono on Linux).
        Dim a(clean) As String
        For i = 0 To clean - 1
            a(i) = Cleaned(i)
            Debug.Print(a(i))
        Next

        Clean_FileName = Join(a, IO.Path.DirectorySeparatorChar)
        ' Removes that trailing separator. Example: "C:\App\..\Data\f.txt" gives "C:\Data\f.txt".
        Clean_FileName = Left(Clean_FileName, Len(Clean_FileName) - 1)
    End Function
    Public Function Clear_DataSet(ByVal ObjDS As DataSet, ByVal Start As Integer) As Boolean
        Dim i, j As Integer
        For i = 0 To ObjDS.Tables(0).Rows.Count - 1
            ' Columns before Start keep their values. Only the first table is touched.
            For j = Start To ObjDS.Tables(0).Columns.Count - 1
                ObjDS.Tables(0).Rows(i).Item(j) = 0
            Next j
        Next i
        Return True
    End Function
    Public Function Clear_Nulls(ByVal ObjDS As DataSet, ByVal Start As Integer) As Boolean
        Dim i, j As Integer
        With ObjDS.Tables(0)
            For i = 0 To .Rows.Count - 1
                With .Rows(i)
                    For j = Start To .Table.Columns.Count - 1
                        ' Unlike Clear_DataSet, cells that already hold a value are left
                        ' unchanged.
                        If IsDBNull(.Item(j)) Then
                            .Item(j) = 0
                        End If
                    Next j
                End With
            Next i
        End With
        Return True
    End Function
    Public Function FindingFileName(ByVal path As String, ByVal name As String) As String
        ' This function return a full file name
        Dim appDir, installationDir As String
        Dim i As Integer
        appDir = "\"
        ' Tries path\name, then path\..\name, and so on, up to ten levels above path.
        For i = 0 To 10
            ' Check NOW if the file is located here
            installationDir = path + appDir + name
            If System.IO.File.Exists(installationDir) Then
                FindingFileName = path + appDir + name
                Exit Function
            End If
            appDir = appDir & "..\"
        Next i
        MsgBox("File " & name & " is not found", MsgBoxStyle.Critical, "Error")
        ' Callers get an empty string after the error box has been shown.
        FindingFileName = ""
    End Function
    Public Sub GetLogicalDrives()
        Dim s As String
        Dim drives As String()

        ' Obtain a list of the active logical drives on the computer.
        Try
            drives = System.IO.Directory.GetLogicalDrives()
            For Each s In drives
                System.Console.WriteLine(s)
            Next s
        Catch ex As System.IO.IOException
            ' An I/O error occurs.
            System.Console.WriteLine("An I/O error occurs.")
        Catch ex As System.Security.SecurityException
            ' This program does not have the required permission.
            System.Console.WriteLine("The caller does not have the required permission.")
        End Try
    End Sub
    Public Function Non_Disponible() As Boolean
        Dim Message_non_disponible As String
        Message_non_disponible = "Fonction non disponible"
        MsgBox(Message_non_disponible, MsgBoxStyle.Information, Appli_Name())
        Return True
    End Function
    Public Function Réservé_Expert() As Boolean
        Dim Message_Expert As String
        Message_Expert = "Cette fonction est réservée au mode Expert!"
        MsgBox(Message_Expert, MsgBoxStyle.Information, Appli_Name())
        Return True
    End Function
    Public Function Non_Disponible_en_Démo() As Boolean
        Dim Message_demo As String
        Message_demo = "Cette fonction n'est pas disponible en version d'Evaluation"
        MsgBox(Message_demo, MsgBoxStyle.Information, Appli_Name())
        Return True
    End Function
    Public Function NoNullstr(ByVal A As Object) As String
        If IsDBNull(A) OrElse A Is Nothing Then
            NoNullstr = ""
        Else
            NoNullstr = A
        End If
    End Function
    Private Function Close_MDIChild_Forms() As Boolean
        ' This function close only the MDI child (if any)
        Return True
    End Function
    Public Function Close_All_Windows() As Boolean
        ' This function close all the opened windows except the main MDI frame
        Dim i As Integer
        Dim Formname As String

        ' Loop backwards because each Close takes the form out of OpenForms and shifts the indexes
        ' of the later forms.
        For i = Application.OpenForms.Count - 1 To 0 Step -1
            Try
                Formname = Application.OpenForms.Item(i).Name
                ' Only a form named exactly "frmMain" is kept open. Forms whose access or closing
                ' throws are skipped silently.
                If Formname <> "frmMain" Then
                    Application.OpenForms.Item(i).Close()
                End If
            Catch
                ' Do nothing
            End Try

        Next
        Return True
    End Function
End Class
' This class represent a collection of form
' Every form window is stored in this collection to ensure uniqueness
' ie if a given window is already displayed, this window is brought to front instead of opening 2 times the same window

Public Class FormsCollection
    Inherits CollectionBase

    Public Function Add(ByVal FormObject As Windows.Forms.Form) As Windows.Forms.Form
        List.Add(FormObject)
        Add = FormObject
    End Function

    Public Sub Remove(ByVal FormObject As Windows.Forms.Form)
        List.Remove(FormObject)
    End Sub
End Class
