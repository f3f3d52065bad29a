''' <summary>
''' Holds the program-wide state the forms share, together with a few string and number helpers. The
''' SharedString slots carry values into the dialogs, which read them when they open and write
''' results back on OK. The caller must therefore fill them before showing a dialog and read them
''' after it closes. It also keeps connection settings, session rights, numbering defaults, the
''' decoded licence and drag state, all module-level and alive for the whole session.
''' </summary>
Module MainModule
    ' Description of one column of a grid (projects list, list windows) and of the Excel export.
    Public Structure FieldDescriptor
        Public Name As String
        Public ShownName As String
        ' -1 = column not shown
        Public Position As Integer
        Public Width As Long
        Public Format As String
        Public Hidden As Boolean
        Public Alignement As HorizontalAlignment
        Public BackColor As Color
    End Structure

    ' Values exchanged with the dialogs
    Friend SharedString1, SharedString2, SharedString3, SharedString4, SharedString5, SharedString6, SharedString7 As String
    ''' <summary>
    ''' On a successful OK, the edit dialogs EditCipher, EditCompetitor and EditUser set
    ''' SharedString14 to "". Cancel leaves it as it was.
    ''' </summary>
    Friend SharedString8, SharedString9, SharedString10, SharedString11, SharedString12, SharedString13, SharedString14 As String

    ' Connection settings (LogAddress.ini)
    Friend Remote_Address, Remote_Login, Remote_Password, Remote_Database As String
    Friend Remote_SlaveAddress, Remote_LoginSlave, Remote_PasswordSlave As String
    Friend Remote_AutoLoad, Remote_Replicate As Integer
    Friend GLB_ConnectionString, GLB_ConnectionSlave As String

    ' Session identity and rights
    Friend GLB_LOGIN, GLB_Name, GLB_Password, GLB_Settings As String
    Friend GLB_MyBranch As String = ""
    Friend GLB_MyBranchName As String = ""
    Friend GLB_Administrator, GLB_FirstLaunchOfBase, GLB_LOCKPROJECTS, GLB_CannotWorkInItsBranch As Boolean
    Friend GLB_myViewRights As Integer
    Friend GLB_CanOrgCustomers, GLB_CanCreateCustomers, GLB_CanDeleteCustomers, GLB_CanAlterCustomers, GLB_CanCategorizeCustomers As Boolean
    Friend GLB_CanOrgCompetitors, GLB_CanCreateCompetitors, GLB_CanDeleteCompetitors, GLB_CanAlterCompetitors, GLB_CanCategorizeCompetitors As Boolean
    Friend GLB_CanOrgCiphers, GLB_CanCreateCiphers, GLB_CanDeleteCiphers, GLB_CanAlterCiphers, GLB_CanCategorizeCiphers As Boolean
    Friend GLB_CanOrgForemen, GLB_CanCreateForemen, GLB_CanDeleteForemen, GLB_CanAlterForemen, GLB_CanCategorizeForemen As Boolean
    Friend GLB_CanOrgUsers, GLB_CanCreateUsers, GLB_CanDeleteUsers, GLB_CanAlterUsers, GLB_CanCategorizeUsers As Boolean
    Friend GLB_CanOrgCostEng, GLB_CanCreateCostEng, GLB_CanDeleteCostEng, GLB_CanAlterCostEng, GLB_CanCategorizeCostEng As Boolean

    ' Project numbering and settings
    Friend GLB_Prefix As String = "Aucun"
    Friend GLB_Next As String = "Aucun"
    Friend GLB_Suffix As String = "Aucun"
    Friend GLB_Number As String = "Manuel"
    Friend GLB_LongPrefix As Integer = 4
    Friend GLB_LongNext As Integer = 4
    Friend GLB_LongSuffix As Integer = 4
    Friend GLB_LongNumber As Integer = 4
    Friend GLB_StatusModify, GLB_LinksOrDocuments As Integer
    Friend GLB_ShowExtendedFields, GLB_MustRepaintList As Boolean
    Friend GLB_RoundedLevel As Integer = 2
    ' Licence decoded at connection
    Friend GLB_ThePMCustomer As String
    ''' <summary>
    ''' The License form reads a year of 0 as no time limit. Otherwise it shows the month on two
    ''' digits and the year plus 2000. For example, month 3 and year 25 display as "03/2025".
    ''' </summary>
    Friend GLB_TheLimitMonth, GLB_TheLimitYear As Integer

    ' Drag state: -1 = nothing dragged
    Friend TheDraggedCustomerRow As Integer = -1
    Friend DraggingFromWhichForm As Integer = -1
    Friend TheExchangedRecordNumber As Integer = -1
    Friend PassedItemPointed As Object
    Friend LastFilterApplied As String = ""
    Friend MyLocation As String = ""

    ' Folder of a full file name, with its last "\" (or "/")
    Friend Function GetPath(ByVal FullName As String) As String
        ' Slashes are turned into backslashes only to find the last separator, so the returned
        ' text keeps its original characters. For example, "C:/a/b.txt" gives "C:/a/", and a name
        ' with no separator gives "".
        Return Left(FullName, InStrRev(Replace(FullName, "/", "\"), "\"))
    End Function

    ' File name of a full file name
    Friend Function GetFile(ByVal FullName As String) As String
        ' For example, "C:/a/b.txt" gives "b.txt", and a name with no separator comes back whole.
        Return Mid(FullName, InStrRev(Replace(FullName, "/", "\"), "\") + 1)
    End Function

    ' Header on one line
    Friend Function RemoveCR(ByVal Text As String) As String
        ' vbCrLf is replaced first, so a CR LF pair becomes one space rather than two.
        Return Replace(Replace(Replace(Text, vbCrLf, " "), vbCr, " "), vbLf, " ")
    End Function

    ' Rounds to 10^-Digits: negative Digits round to tens, hundreds, thousands
    Friend Function RoundNumber(ByVal Value As Double, ByVal Digits As Integer) As Double
        ' The work is done in Decimal to avoid binary rounding, and midpoints go away from zero.
        ' For example, 2.675 with Digits 2 gives 267.5, then 268, then 2.68. With Digits -2, 1250
        ' times 0.01 gives 12.5, then 13, then 1300. Values outside the Decimal range throw.
        Dim Factor As Decimal = CDec(10 ^ Digits)
        Return CDbl(Math.Round(CDec(Value) * Factor, 0, MidpointRounding.AwayFromZero) / Factor)
    End Function
End Module
