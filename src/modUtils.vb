''' <summary>
''' Small stateless helpers used across the program: a division that gives 0 for a zero divisor,
''' zero-filling of the first table of a DataSet, a search for a file in parent folders, fixed
''' information messages, null-to-string conversion, and counting, closing or reopening the forms
''' open beside frmMain. The form routines walk Application.OpenForms and ignore any error raised
''' for a single form.
''' </summary>
Module modUtils
    Function Quotient(ByVal X As Integer, ByVal Y As Integer) As Single
        ' A zero divisor gives 0 instead of an error. Otherwise the division is done in floating
        ' point, e.g. Quotient(7, 2) = 3.5.
        If Y = 0 Then
            Return 0
        Else
            Return X / Y
        End If
    End Function
    Public Function Clear_DataSet(ByVal ObjDS As DataSet, _
                                  ByVal Start As Integer) _
                              As Boolean
        Dim i As Integer
        Dim j As Integer
        For i = 0 To ObjDS.Tables(0).Rows.Count - 1
            ' Every cell from column Start onward is set to 0 whatever it held, and columns before
            ' Start are left alone. Start = 0 clears every column of every row.
            For j = Start To ObjDS.Tables(0).Columns.Count - 1
                ObjDS.Tables(0).Rows(i).Item(j) = 0
            Next
        Next
        Return True
    End Function
    ' Mise à zéros des champs nuls
    Public Function Clear_Nulls(ByVal ObjDS As DataSet, _
                                ByVal Start As Integer) _
                              As Boolean
        Dim i As Integer
        Dim j As Integer
        For i = 0 To ObjDS.Tables(0).Rows.Count - 1
            With ObjDS.Tables(0).Rows(i)
                For j = Start To ObjDS.Tables(0).Columns.Count - 1
                    ' Unlike Clear_DataSet, only DBNull cells become 0, so existing values are
                    ' kept.
                    If IsDBNull(.Item(j)) Then
                        .Item(j) = 0
                    End If
                Next
            End With
        Next
        Return True
    End Function

    Function FindingFileName(ByVal path As String, ByVal name As String) As String
        Dim temp As String
        Dim i As Integer

        temp = "\"
        ' Tries path\name, then path\..\name, adding one more ..\ each round, for eleven tries in
        ' all. The first file found wins, so a copy nearer to path hides one higher up.
        For i = 0 To 10
            If System.IO.File.Exists(path + temp + name) Then
                Return path + temp + name
            End If
            temp = temp + "..\"
        Next i
        ' Not found
        MsgBox("File " + name + " is not found", MsgBoxStyle.Critical, "Error")
        ' The error box is shown first, then an empty string is returned as the not-found result.
        Return ""
    End Function
    Sub GetLogicalDrives()
        Try
            For Each drive As String In System.IO.Directory.GetLogicalDrives()
                Console.WriteLine(drive) ' Print each drive.
            Next
        Catch e As System.IO.IOException
            Console.WriteLine("An I/O error occurs.")
        Catch e As System.Security.SecurityException
            Console.WriteLine("The caller does not have the required permission.")
        End Try
    End Sub

    'MESSAGE DE NON DISPONIBILITE D'UNE FONCTION
    Public Function Non_Disponible() As Boolean
        Dim Msg As String

        Msg = "Fonction non disponible"
        MsgBox(Msg, MsgBoxStyle.Information, Appli_Name)
        Return True
    End Function

    ' MESSAGE D'INFORMATION D'UNE FONCITON RESERVEE AUX MODE EXPERT
    Public Function Réservé_Expert() As Boolean
        Dim Msg As String

        Msg = "Cette fonction est réservée au mode Expert!"
        MsgBox(Msg, MsgBoxStyle.Information, Appli_Name)
        Return True
    End Function
    ' MESSAGE D'INFORMATION SUR LA NON DISPONIBILITE D'UNE FONCTION POUR LES LICENCES DEMO
    Public Function Non_Disponible_en_Démo() As Boolean
        Dim Msg As String

        Msg = "Cette fonction n'est pas disponible en version d'Evaluation"
        MsgBox(Msg, MsgBoxStyle.Information, Appli_Name)

        Return True
    End Function
    Public Function NoNullstr(ByVal A As Object) As String
        ' DBNull and Nothing both become an empty string. Any other value goes through the
        ' implicit conversion to String, which throws for a value that has none.
        If IsDBNull(A) OrElse A Is Nothing Then
            Return ""
        End If
        Return A
    End Function

    ' FONCTION QUI FERME TOUS LES MDICHILDS
    Private Function Close_MDIChild_Forms() As Boolean
        Return True
    End Function
    ' FONCTION QUI COMPTE LE NOMBRE DE MDICHILD OUVERTS
    Public Function Count_MDIChilds() As Integer
        Dim Formname As String
        Dim i As Integer
        Dim n As Integer
        Dim Nb As Integer

        Nb = 0
        n = Application.OpenForms.Count
        For i = 1 To n
            Try
                Formname = Application.OpenForms(i).Name
                ' A form counts only if it is not frmMain and its ParentForm is frmMain. A form
                ' without a parent raises an exception that the empty Catch absorbs, so it is not
                ' counted.
                If Formname <> "frmMain" And _
                    Application.OpenForms(i).ParentForm.Name = "frmMain" Then
                    Nb = Nb + 1
                End If
            Catch
            End Try
        Next
        Return Nb
    End Function
    ' FERMER TOUTES LES FENETRES SAUF L'ECRAN PRINCIPAL
    Public Function Close_All_Windows() As Boolean
        Dim Formname As String
        Dim i As Integer
        Dim n As Integer

        n = Application.OpenForms.Count
        ' Backwards, since each Close takes the form out of OpenForms and shifts the later ones.
        For i = n - 1 To 0 Step -1
            Try
                Formname = Application.OpenForms(i).Name
                ' frmMain is the only form left open. A failure to close one form is ignored and
                ' the loop goes on to the next.
                If Formname <> "frmMain" Then
                    Application.OpenForms.Item(i).Close()
                End If
            Catch
            End Try
        Next
        Return True
    End Function

    ' REOUVRIR ECRANS LIES A UN PROJET
    Public Function ReOPen_All_Windows() As Boolean
        Dim Formname As String
        Dim frm As Form
        Dim i As Integer
        Dim n As Integer

        n = Application.OpenForms.Count
        For i = 1 To n
            Try
                Formname = Application.OpenForms(i).Name
                If Formname <> "frmMain" Then
                    Select Case Formname
                        Case "frmGraphes"
                            ' The reference is taken before Close so it can still be passed to
                            ' Montrer afterwards, along with frmMain.
                            frm = Application.OpenForms.Item(i)
                            Application.OpenForms.Item(i).Close()
                            Montrer(frm, frmMain)
                            frmMain.XtraTabbedMdiManager1.MdiParent = frmMain
                    End Select
                End If
            Catch
            End Try
        Next
        Return True
    End Function
End Module
