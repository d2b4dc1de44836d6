''' <summary>
''' Holds the current user's session record in the module-wide Utilisateur, a structure grouping
''' status, identity, option and program flags, licence type, mode and a message, readable anywhere
''' in the program.
''' </summary>
Module modUser
    Public Utilisateur As User_S
    Structure User_S
        Dim Status As Short
        Dim Id As Short
        Dim Nom As String
        Dim Opt1 As Short
        Dim Opt2 As Short
        Dim Opt3 As Short
        Dim Opt4 As Short
        Dim Opt5 As Short
        Dim Prog1 As Short
        Dim Prog2 As Short
        Dim Prog3 As Short
        Dim Prog4 As Short
        Dim Prog5 As Short
        Dim LicenceType As Short
        Dim Démo As Short
        Dim Mode As Short
        Dim Light As Boolean
        Dim Multiuse As Boolean
        Dim Message As String
        Sub Initialize()
        End Sub
    End Structure
End Module
