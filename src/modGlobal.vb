''' <summary>
''' Objects shared by the whole application: the common base and its documents, the options, the
''' helpers every screen uses, and the MDI windows shown through Montrer.
''' </summary>
Module modGlobal
    Public clsCommon As New clsMDA
    Public clsDB As New clsDataBase
    Public cls_Utils As New ClsUtils
    ''' <summary>Documents and Documents_Lignes of the common base.</summary>
    Public dsCommon As New DataSet
    ''' <summary>The options file: one row with LastBase, Filtre and LastDocument.</summary>
    Public dsOptions As New DataSet
    Public Options_FileName As String = IO.Path.Combine(Application.StartupPath, "Options.xml")
    ''' <summary>Transaction of Game.ObjConn for the reads made on it; Nothing when none is pending.</summary>
    Public Trans As OleDb.OleDbTransaction
    ''' <summary>The MDI windows shown by Montrer, one per form type.</summary>
    Public MDIForms As New FormsCollection

    Public Function Appli_Name() As String
        Return "SM80"
    End Function

    Public Sub Display_Status(ByVal Texte As String)
        frmMain.StatusLabel.Text = Texte
        frmMain.StatusStrip1.Refresh()
    End Sub

    ''' <summary>
    ''' Shows frm as an MDI child of Parent, once: when a form of its type is already shown, that
    ''' one is brought to the front instead. A form that has been closed is replaced by a fresh one
    ''' of the same type.
    ''' </summary>
    Public Function Montrer(ByVal frm As Form, ByVal Parent As Form) As Boolean
        For Each f As Form In MDIForms
            If f.GetType() Is frm.GetType() Then
                f.Activate()
                Return False
            End If
        Next
        If frm.IsDisposed Then frm = CType(Activator.CreateInstance(frm.GetType()), Form)
        frm.MdiParent = Parent
        MDIForms.Add(frm)
        frm.Show()
        Return True
    End Function

    ''' <summary>Reads the options file and the documents of the common base.</summary>
    Public Sub Appli_Start()
        If CommonDB_Name = "" Then CommonDB_Name = IO.Path.Combine(Application.StartupPath, "Data", "Commun.mdb")
        CommonDB_Connection = clsDB.DB_ConnectionString(CommonDB_Name)
        dsOptions.Clear()
        dsOptions.ReadXml(Options_FileName)
        Common_Load()
    End Sub

    Public Sub Common_Load()
        dsCommon.Clear()
        clsCommon.Read_CommonTable("Documents", "", "Document, Tableau", dsCommon)
        clsCommon.Read_CommonTable("Documents_Lignes", "", "Document, Tableau, Ligne", dsCommon)
    End Sub
End Module
