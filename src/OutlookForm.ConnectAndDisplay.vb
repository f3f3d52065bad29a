Option Strict Off
Option Explicit On
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the whole login sequence in a fixed order. It builds the master connection string and,
    ''' when replication is on, the slave one, then preloads saved credentials from a per-user ini
    ''' file and shows the modal Logme dialog. After probing the connection it checks the schema
    ''' version, loads numbering rules and settings, and authenticates the login against
    ''' databaseusers. It then decodes the user's rights string into the GLB_ flags, lets the user
    ''' choose a branch scope, and finally opens the project data. SharedString1, SharedString2 and
    ''' SharedString3 carry values to and from the dialogs.
    ''' </summary>
    Private Sub ConnectAndDisplay()
        Dim FullPath As String
        Dim myConnection As New Logme
        Dim indice As Integer
        Dim z As Integer
        ' A new master connection object is created on each call. Its connection string is
        ' assigned below, before any ConnectionOpen call uses it.
        conn = New MySqlConnection

        ' The quote, filter and summary panels, in both plain and extended variants, start hidden
        ' here. Only their positions change later, depending on the SHOWXTENDED setting.
        Devis.Visible = False
        DevisExt.Visible = False
        FilterExt.Visible = False
        Filtres.Visible = False
        Bilans.Visible = False
        BilansExt.Visible = False

        '*Lecture de la connection à la base en cours

        'La connexion à l'esclave est instanciée

        If Remote_Replicate = True Then
            ' The slave connection object exists only when replication is enabled. Its connection
            ' string is assigned under the same flag, so connslave is never touched when
            ' Remote_Replicate is False.
            connslave = New MySqlConnection
        End If
        ' The master string is built from the Remote_ values. The slave string uses the same
        ' database name but its own address, login and password.
        GLB_ConnectionString = "server=" & Remote_Address & ";user id=" & Remote_Login & ";password=" & Remote_Password & ";database=" & Remote_Database

        conn.ConnectionString = GLB_ConnectionString

        If Remote_Replicate = True Then
            GLB_ConnectionSlave = "server=" & Remote_SlaveAddress & ";user id=" & Remote_LoginSlave & ";password=" & Remote_PasswordSlave & ";database=" & Remote_Database
            'Test
            If Trim(UCase(GLB_ConnectionSlave)) = Trim(UCase(GLB_ConnectionString)) Then
                ' The two strings are compared after trimming and upper-casing, so a slave that
                ' differs only in letter case or surrounding blanks is still refused. The routine
                ' leaves before the shared strings are reset and before any dialog is shown.
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("Le serveur spécifié pour la base de données esclave est le même que celui spécifié pour la base de données maître", MsgBoxStyle.Critical, "Serveurs identiques")
                Exit Sub
            End If
            connslave.ConnectionString = GLB_ConnectionSlave
        End If

        ' The shared strings are cleared before the ini file is read, so the Logme dialog starts
        ' empty when the file is absent or cannot be read.
        SharedString1 = ""
        SharedString2 = ""
        SharedString3 = ""

        Try
            ' The saved-credentials file sits under the roaming application-data folder. Dir
            ' returns an empty string when the file does not exist, and in that case nothing is
            ' preloaded.
            FullPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\UserID.ini"
            If Dir(FullPath) <> "" Then
                Using SR As StreamReader = New StreamReader(FullPath)
                Dim user As String
                Dim pwd As String
                Dim automatic As Integer
                Dim basekey As String
                ' The file is read as four lines in this order: a base key, the login, the
                ' password and a remember flag.
                basekey = SR.ReadLine
                user = SR.ReadLine
                pwd = SR.ReadLine
                ' With Option Strict Off, the fourth line is converted to Integer implicitly. Text
                ' that is not numeric throws here and lands in the Catch below.
                automatic = SR.ReadLine
                SharedString1 = user
                SharedString2 = pwd

                ' -1 matches how VB converts True to an Integer. Only that value marks the
                ' preloaded credentials as REMEMBER; any other number leaves SharedString3 empty.
                If automatic = -1 Then
                    SharedString3 = "REMEMBER"
                Else
                    SharedString3 = ""
                End If
                ' The Using block also disposes the reader when an exception is thrown before this
                ' Close is reached.
                SR.Close()
                End Using
            End If
        Catch ex As Exception
            ' Any read or conversion failure shows the file path and falls back to an empty dialog
            ' instead of aborting the connection. All three shared strings are blanked, so partly
            ' read values are not passed on.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Impossible de lire le fichier : " & FullPath, MsgBoxStyle.Critical, "")
            SharedString1 = ""
            SharedString2 = ""
            SharedString3 = ""
        End Try

        'Affichage de la boîte de dialogue
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' After this modal dialog, SharedString1 is used as the login and SharedString2 as the
        ' password in the checks that follow.
        myConnection.ShowDialog()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The connection is opened once as a probe and closed at once. If it fails, the routine
        ' leaves with the shared strings blanked, and neither the version check nor authentication
        ' runs.
        CheckedOnceInSession = False
        If ConnectionOpen(False) = True Then
            ConnectionClose()
        Else
            SharedString1 = ""
            SharedString2 = ""
            SharedString3 = ""
            Exit Sub
        End If
        ' View rights and the administrator flag start at their lowest values. Only the decoded
        ' settings string, the first-launch path or the empty-branch path below raise them.
        GLB_myViewRights = 0
        System.Windows.Forms.Application.DoEvents()


        GLB_Administrator = False

        '*Vérification mot de passe et login

        If SharedString1 <> "" Then

            '**Open database for users management

            Dim mycommand2 As New MySqlCommand
            Dim myadapter2 As New MySqlDataAdapter
            Dim mytable2 As New DataTable
            Dim view2 As DataView
            Dim mypassword As String

            Dim mycommand5 As New MySqlCommand
            Dim myadapter5 As New MySqlDataAdapter
            Dim mytable5 As New DataTable

            ' Project buttons are shown, and the numbering defaults (Aucun/Manuel, length 4) are
            ' set first. These defaults hold if the rules query returns no row, and also on the
            ' first-launch path, which never reads rules.
            ButtonNew.Visible = True
            ButtonChange.Visible = True
            ButtonDelete.Visible = True
            GLB_Prefix = "Aucun"
            GLB_Next = "Aucun"
            GLB_Suffix = "Aucun"
            GLB_Number = "Manuel"
            GLB_LongPrefix = 4
            GLB_LongNext = 4
            GLB_LongSuffix = 4
            GLB_LongNumber = 4
            GLB_MyBranchName = ""

            Dim mycommand1 As New MySqlCommand
            Dim myadapter1 As New MySqlDataAdapter
            Dim mytable1 As New DataTable
            Dim view1 As DataView

            ' The main menus start disabled. On the paths shown here, only the first-launch and
            ' empty-branch cases re-enable them directly.
            MNULists.Enabled = False
            MNUReports.Enabled = False
            MNUInstall.Enabled = False
            MNURequests.Enabled = False

            System.Windows.Forms.Application.DoEvents()
            Dim response1 As String
            ' Every query below runs on Module1.Slave. If ConnectionOpen(True) fails, the whole
            ' block is skipped, including the final screen set-up, and only the cursor and shared
            ' strings are reset at the end.
            If ConnectionOpen(True) = True Then
                mycommand1.Connection = Module1.Slave
                mycommand1.CommandText = "SELECT * FROM upgrade"
                myadapter1.SelectCommand = mycommand1
                mytable1.Rows.Clear()
                myadapter1.Fill(mytable1)
                ' Only the first row of upgrade is read. An empty table skips the version check
                ' and lets the login continue.
                If mytable1.Rows.Count <> 0 Then
                    view1 = New DataView(mytable1)
                    view1.RowFilter = ""
                    view1.Sort = ""
                    Dim BaseVersion As String
                    BaseVersion = Trim(view1(0).Row("upg_version"))
                    response1 = Trim(view1(0).Row("upg_remotelink"))
                    ' The versions are compared as trimmed text, so any difference triggers the
                    ' prompt, whether the database is older or newer. The connection is then
                    ' closed, and End terminates the application whatever the user answers.
                    If Trim("1.27") <> Trim(BaseVersion) Then
                        'Versions différentes
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        indice = MsgBox("La base de données sélectionnée est en version " & Trim(BaseVersion) & " or votre application est en version " & Trim("1.27") & "." & vbCrLf & vbCrLf & "Voulez vous réaliser la mise à jour dès maintenant ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Les versions ne correspondent pas")
                        CloseTheConnection()
                        If indice = vbYes Then
                            ' The install retrieval runs only on Yes, and still before End, so the
                            ' application exits as soon as it returns.
                            RetrieveInstallFromDatabase()
                        End If
                        End
                    End If
                End If

                mytable5.Rows.Clear()
                mycommand5.Connection = Module1.Slave
                mycommand5.CommandText = "SELECT * FROM databaseusers"
                myadapter5.SelectCommand = mycommand5
                myadapter5.Fill(mytable5)
                System.Windows.Forms.Application.DoEvents()
                ' An empty databaseusers table is treated as a new base. The session runs as ADMIN
                ' with administrator status, every rights flag set, no branch and default
                ' settings, and all menus are enabled. The login and password typed in the dialog
                ' are not checked in this case.
                If mytable5.Rows.Count = 0 Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox("Initialisation de la base. Créez un utilisateur de niveau 1 ayant tous les droits à l'aide des outils d'administration et ouvrez une session avec ce nom.", MsgBoxStyle.Information, "Initialisation")
                    GLB_FirstLaunchOfBase = True
                    GLB_LOGIN = "ADMIN"
                    GLB_Name = "Administrateur"
                    GLB_Administrator = True
                    GLB_MyBranch = ""
                    GLB_CanOrgCustomers = True
                    GLB_CanCreateCustomers = True
                    GLB_CanDeleteCustomers = True
                    GLB_CanAlterCustomers = True
                    GLB_CanCategorizeCustomers = True
                    GLB_CanOrgCompetitors = True
                    GLB_CanCreateCompetitors = True
                    GLB_CanDeleteCompetitors = True
                    GLB_CanAlterCompetitors = True
                    GLB_CanCategorizeCompetitors = True
                    GLB_CanOrgCiphers = True
                    GLB_CanCreateCiphers = True
                    GLB_CanDeleteCiphers = True
                    GLB_CanAlterCiphers = True
                    GLB_CanCategorizeCiphers = True
                    GLB_CanOrgForemen = True
                    GLB_CanCreateForemen = True
                    GLB_CanDeleteForemen = True
                    GLB_CanAlterForemen = True
                    GLB_CanCategorizeForemen = True
                    GLB_CanOrgUsers = True
                    GLB_CanCreateUsers = True
                    GLB_CanDeleteUsers = True
                    GLB_CanAlterUsers = True
                    GLB_CanCategorizeUsers = True
                    GLB_CanOrgCostEng = True
                    GLB_CanCreateCostEng = True
                    GLB_CanDeleteCostEng = True
                    GLB_CanAlterCostEng = True
                    GLB_CanCategorizeCostEng = True
                    GLB_CannotWorkInItsBranch = False
                    GLB_StatusModify = 0
                    GLB_LinksOrDocuments = 0
                    GLB_ShowExtendedFields = False
                    GLB_RoundedLevel = 2

                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    MNUAdmin.Visible = True
                    MNUDisplay.Visible = True
                    MNULists.Enabled = True
                    MNUReports.Enabled = True
                    MNUInstall.Enabled = True
                    MNURequests.Enabled = True
                Else
                    'Ouvrir la table RULES
                    mycommand1.Connection = Module1.Slave
                    ' Project numbering comes only from the rules row whose internal index is 1.
                    ' That row supplies the prefix, next, suffix and number texts and their four
                    ' lengths.
                    mycommand1.CommandText = "SELECT * FROM rules WHERE rules_internalindex = 1"
                    myadapter1.SelectCommand = mycommand1
                    ' Any failure resets all eight numbering values to the same defaults set
                    ' before the queries. Examples are a missing column or a length that
                    ' Convert.ToInt32 rejects. So the numbering values are never left partly from
                    ' the row and partly from defaults.
                    Try
                        mytable1.Rows.Clear()
                        myadapter1.Fill(mytable1)
                        If mytable1.Rows.Count = 0 Then
                            GLB_Prefix = "Aucun"
                            GLB_Next = "Aucun"
                            GLB_Suffix = "Aucun"
                            GLB_Number = "Manuel"
                            GLB_LongPrefix = 4
                            GLB_LongNext = 4
                            GLB_LongSuffix = 4
                            GLB_LongNumber = 4
                        Else
                            view1 = New DataView(mytable1)
                            view1.RowFilter = ""
                            view1.Sort = ""
                            GLB_Prefix = Trim(view1(0).Row.Item("rules_prefix"))
                            GLB_Next = Trim(view1(0).Row.Item("rules_next"))
                            GLB_Suffix = Trim(view1(0).Row.Item("rules_suffix"))
                            GLB_Number = Trim(view1(0).Row.Item("rules_number"))
                            GLB_LongPrefix = Convert.ToInt32(view1(0).Row.Item("rules_longprefix"))
                            GLB_LongNext = Convert.ToInt32(view1(0).Row.Item("rules_longnext"))
                            GLB_LongSuffix = Convert.ToInt32(view1(0).Row.Item("rules_longsuffix"))
                            GLB_LongNumber = Convert.ToInt32(view1(0).Row.Item("rules_longnumber"))
                            view1.Dispose()
                        End If
                    Catch ex As Exception
                        GLB_Prefix = "Aucun"
                        GLB_Next = "Aucun"
                        GLB_Suffix = "Aucun"
                        GLB_Number = "Manuel"
                        GLB_LongPrefix = 4
                        GLB_LongNext = 4
                        GLB_LongSuffix = 4
                        GLB_LongNumber = 4
                    End Try
                    mycommand1.Dispose()

                    System.Windows.Forms.Application.DoEvents()
                    'Lancer la lecture du statut isSaved
                    mycommand1.Connection = Module1.Slave
                    ' Each setting is a key/value row looked up by set_variablename. The four
                    ' reads that follow share one pattern: a missing row or an exception yields
                    ' the default.
                    mycommand1.CommandText = "SELECT * FROM settings WHERE set_variablename = ""STATUSMODIFY"""
                    myadapter1.SelectCommand = mycommand1
                    Try
                        mytable1.Rows.Clear()
                        myadapter1.Fill(mytable1)
                        If mytable1.Rows.Count = 0 Then
                            GLB_StatusModify = 0
                        Else
                            view1 = New DataView(mytable1)
                            view1.RowFilter = ""
                            view1.Sort = ""
                            ' The stored value is converted implicitly to the variable's type. A
                            ' value that cannot convert throws, and the Catch sets 0.
                            GLB_StatusModify = view1(0).Row.Item("set_variablevalue")
                            view1.Dispose()
                        End If
                        'Contrôles des valeurs
                        If GLB_StatusModify < 0 Or GLB_StatusModify > 2 Then
                            GLB_StatusModify = 0
                        End If
                    Catch ex As Exception
                        GLB_StatusModify = 0
                    End Try

                    mycommand1.CommandText = "SELECT * FROM settings WHERE set_variablename = ""DOCSORLINKS"""
                    myadapter1.SelectCommand = mycommand1
                    Try
                        mytable1.Rows.Clear()
                        myadapter1.Fill(mytable1)
                        If mytable1.Rows.Count = 0 Then
                            GLB_LinksOrDocuments = 0
                        Else
                            view1 = New DataView(mytable1)
                            view1.RowFilter = ""
                            view1.Sort = ""
                            GLB_LinksOrDocuments = view1(0).Row.Item("set_variablevalue")
                            view1.Dispose()
                        End If
                        'Contrôles des valeurs
                        If GLB_LinksOrDocuments < 0 Or GLB_LinksOrDocuments > 2 Then
                            GLB_LinksOrDocuments = 0
                        End If
                    Catch ex As Exception
                        GLB_LinksOrDocuments = 0
                    End Try

                    'Lancer la lecture du mode d'affichage du PAS
                    mycommand1.CommandText = "SELECT * FROM settings WHERE set_variablename = ""SHOWXTENDED"""
                    myadapter1.SelectCommand = mycommand1
                    Try
                        mytable1.Rows.Clear()
                        myadapter1.Fill(mytable1)
                        If mytable1.Rows.Count = 0 Then
                            GLB_ShowExtendedFields = False
                        Else
                            view1 = New DataView(mytable1)
                            view1.RowFilter = ""
                            view1.Sort = ""
                            ' The value is converted implicitly to Boolean. Text that cannot
                            ' convert goes to the Catch and turns the extended layout off.
                            GLB_ShowExtendedFields = view1(0).Row.Item("set_variablevalue")
                            view1.Dispose()
                        End If
                    Catch ex As Exception
                        GLB_ShowExtendedFields = False
                    End Try

                    ' Without extended fields, the plain panels sit at Top 2 inside a Panel4 that
                    ' is 274 pixels high. With them, the extended panels take the top, the plain
                    ' ones move down by 71 or 72 pixels, and Panel4 grows by 72 to 346.
                    If GLB_ShowExtendedFields = False Then
                        Bilans.Top = 2
                        Devis.Top = 2
                        Filtres.Top = 2
                        Panel4.Height = 274
                    Else
                        Bilans.Top = 73
                        DevisExt.Top = 2
                        BilansExt.Top = 2
                        FilterExt.Top = 2
                        Devis.Top = 74
                        Filtres.Top = 73
                        Panel4.Height = 346
                    End If

                    mytable2.Rows.Clear()
                    mycommand1.CommandText = "SELECT * FROM settings WHERE set_variablename = ""ROUNDEDLEVEL"""
                    myadapter1.SelectCommand = mycommand1
                    Try
                        mytable1.Rows.Clear()
                        myadapter1.Fill(mytable1)
                        If mytable1.Rows.Count = 0 Then
                            GLB_RoundedLevel = 2
                        Else
                            view1 = New DataView(mytable1)
                            view1.RowFilter = ""
                            view1.Sort = ""
                            GLB_RoundedLevel = view1(0).Row.Item("set_variablevalue")
                            view1.Dispose()
                        End If
                    Catch ex As Exception
                        GLB_RoundedLevel = 2
                    End Try
                    'Contrôles des valeurs
                    If GLB_RoundedLevel <= 0 Or GLB_RoundedLevel >= 6 Then
                        GLB_RoundedLevel = 2
                    End If
                    mycommand1.Dispose()

                    mytable2.Rows.Clear()
                    mycommand2.Connection = Module1.Slave
                    ' The trimmed login is passed as a parameter. If no row matches, the user is
                    ' refused and the master connection object is disposed before leaving.
                    mycommand2.CommandText = "SELECT * FROM databaseusers WHERE us_login=?login"
                    mycommand2.Parameters.AddWithValue("?login", VB.Trim(SharedString1))
                    myadapter2.SelectCommand = mycommand2
                    'read
                    myadapter2.Fill(mytable2)
                    If mytable2.Rows.Count = 0 Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        MsgBox("L'utilisateur " & SharedString1 & " n'est pas autorisé pour cette base !", MsgBoxStyle.Exclamation, "Connexion refusée")
                        SharedString1 = ""
                        SharedString2 = ""
                        SharedString3 = ""
                        conn.Dispose()
                        Exit Sub
                    End If
                    view2 = New DataView(mytable2)
                    view2.RowFilter = ""
                    ' When several rows share the login, sorting on us_login and taking index 0
                    ' picks the first row in that order.
                    view2.Sort = "[us_login]"
                    mypassword = view2(0).Row.Item("us_password")
                    GLB_Password = mypassword
                    ' Both passwords are trimmed and upper-cased before comparing, so letter case
                    ' and surrounding blanks make no difference to the match.
                    If UCase(Trim(mypassword)) = UCase(VB.Trim(SharedString2)) Then
                        'OK
                        MNUAdmin.Visible = True
                        MNUDisplay.Visible = True
                        GLB_LOGIN = SharedString1
                        ' A failure reading the branch or the user name is ignored. GLB_MyBranch
                        ' and GLB_Name then keep whatever they held before this call.
                        Try
                            GLB_MyBranch = Trim(view2(0).Row.Item("us_whoownlevel1"))
                            GLB_Name = Trim(view2(0).Row.Item("us_username"))
                        Catch ex As Exception
                        End Try

                        Dim setting As String
                        ' us_settings is a string of fixed-position flags. Padding it with blanks
                        ' to at least 100 characters means every position read below exists, and
                        ' an absent flag reads as a blank, which counts as False. For example,
                        ' "XX" grants only the first two customer rights.
                        setting = Trim(view2(0).Row("us_settings"))
                        If Len(setting) < 100 Then
                            setting = setting & Space(100 - Len(setting))
                        End If
                        GLB_Settings = setting
                        ' Each group of five consecutive positions holds Org, Create, Delete,
                        ' Alter and Categorize in that order. The groups are Customers at 1 to 5,
                        ' Competitors at 11 to 15, Ciphers at 21 to 25, Foremen at 31 to 35, Users
                        ' at 41 to 45 and CostEng at 51 to 55. Only an upper-case X grants a
                        ' right.
                        If Mid(setting, 1, 1) = "X" Then
                            GLB_CanOrgCustomers = True
                        Else
                            GLB_CanOrgCustomers = False
                        End If
                        If Mid(setting, 2, 1) = "X" Then
                            GLB_CanCreateCustomers = True
                        Else
                            GLB_CanCreateCustomers = False
                        End If
                        If Mid(setting, 3, 1) = "X" Then
                            GLB_CanDeleteCustomers = True
                        Else
                            GLB_CanDeleteCustomers = False
                        End If
                        If Mid(setting, 4, 1) = "X" Then
                            GLB_CanAlterCustomers = True
                        Else
                            GLB_CanAlterCustomers = False
                        End If
                        If Mid(setting, 5, 1) = "X" Then
                            GLB_CanCategorizeCustomers = True
                        Else
                            GLB_CanCategorizeCustomers = False
                        End If

                        If Mid(setting, 11, 1) = "X" Then
                            GLB_CanOrgCompetitors = True
                        Else
                            GLB_CanOrgCompetitors = False
                        End If
                        If Mid(setting, 12, 1) = "X" Then
                            GLB_CanCreateCompetitors = True
                        Else
                            GLB_CanCreateCompetitors = False
                        End If
                        If Mid(setting, 13, 1) = "X" Then
                            GLB_CanDeleteCompetitors = True
                        Else
                            GLB_CanDeleteCompetitors = False
                        End If
                        If Mid(setting, 14, 1) = "X" Then
                            GLB_CanAlterCompetitors = True
                        Else
                            GLB_CanAlterCompetitors = False
                        End If
                        If Mid(setting, 15, 1) = "X" Then
                            GLB_CanCategorizeCompetitors = True
                        Else
                            GLB_CanCategorizeCompetitors = False
                        End If

                        If Mid(setting, 21, 1) = "X" Then
                            GLB_CanOrgCiphers = True
                        Else
                            GLB_CanOrgCiphers = False
                        End If
                        If Mid(setting, 22, 1) = "X" Then
                            GLB_CanCreateCiphers = True
                        Else
                            GLB_CanCreateCiphers = False
                        End If
                        If Mid(setting, 23, 1) = "X" Then
                            GLB_CanDeleteCiphers = True
                        Else
                            GLB_CanDeleteCiphers = False
                        End If
                        If Mid(setting, 24, 1) = "X" Then
                            GLB_CanAlterCiphers = True
                        Else
                            GLB_CanAlterCiphers = False
                        End If
                        If Mid(setting, 25, 1) = "X" Then
                            GLB_CanCategorizeCiphers = True
                        Else
                            GLB_CanCategorizeCiphers = False
                        End If

                        If Mid(setting, 31, 1) = "X" Then
                            GLB_CanOrgForemen = True
                        Else
                            GLB_CanOrgForemen = False
                        End If
                        If Mid(setting, 32, 1) = "X" Then
                            GLB_CanCreateForemen = True
                        Else
                            GLB_CanCreateForemen = False
                        End If
                        If Mid(setting, 33, 1) = "X" Then
                            GLB_CanDeleteForemen = True
                        Else
                            GLB_CanDeleteForemen = False
                        End If
                        If Mid(setting, 34, 1) = "X" Then
                            GLB_CanAlterForemen = True
                        Else
                            GLB_CanAlterForemen = False
                        End If
                        If Mid(setting, 35, 1) = "X" Then
                            GLB_CanCategorizeForemen = True
                        Else
                            GLB_CanCategorizeForemen = False
                        End If

                        If Mid(setting, 41, 1) = "X" Then
                            GLB_CanOrgUsers = True
                        Else
                            GLB_CanOrgUsers = False
                        End If
                        If Mid(setting, 42, 1) = "X" Then
                            GLB_CanCreateUsers = True
                        Else
                            GLB_CanCreateUsers = False
                        End If
                        If Mid(setting, 43, 1) = "X" Then
                            GLB_CanDeleteUsers = True
                        Else
                            GLB_CanDeleteUsers = False
                        End If
                        If Mid(setting, 44, 1) = "X" Then
                            GLB_CanAlterUsers = True
                        Else
                            GLB_CanAlterUsers = False
                        End If
                        If Mid(setting, 45, 1) = "X" Then
                            GLB_CanCategorizeUsers = True
                        Else
                            GLB_CanCategorizeUsers = False
                        End If

                        If Mid(setting, 51, 1) = "X" Then
                            GLB_CanOrgCostEng = True
                        Else
                            GLB_CanOrgCostEng = False
                        End If
                        If Mid(setting, 52, 1) = "X" Then
                            GLB_CanCreateCostEng = True
                        Else
                            GLB_CanCreateCostEng = False
                        End If
                        If Mid(setting, 53, 1) = "X" Then
                            GLB_CanDeleteCostEng = True
                        Else
                            GLB_CanDeleteCostEng = False
                        End If
                        If Mid(setting, 54, 1) = "X" Then
                            GLB_CanAlterCostEng = True
                        Else
                            GLB_CanAlterCostEng = False
                        End If
                        If Mid(setting, 55, 1) = "X" Then
                            GLB_CanCategorizeCostEng = True
                        Else
                            GLB_CanCategorizeCostEng = False
                        End If
                        ' Position 56 alone drives GLB_CannotWorkInItsBranch, using the same X
                        ' rule as the rights above.
                        If Mid(setting, 56, 1) = "X" Then
                            GLB_CannotWorkInItsBranch = True
                        Else
                            GLB_CannotWorkInItsBranch = False
                        End If
                        ' Positions 57 to 59 are read as a three-bit binary number, with X as 1, 0
                        ' as 0 and position 57 as the high bit. For example, "0X0" gives 2 and
                        ' "X0X" gives 5. "000", or any other character, including a padding blank,
                        ' gives 0.
                        If Mid(setting, 57, 1) = "0" And Mid(setting, 58, 1) = "0" And Mid(setting, 59, 1) = "X" Then
                            GLB_myViewRights = 1
                        ElseIf Mid(setting, 57, 1) = "0" And Mid(setting, 58, 1) = "X" And Mid(setting, 59, 1) = "0" Then
                            GLB_myViewRights = 2
                        ElseIf Mid(setting, 57, 1) = "0" And Mid(setting, 58, 1) = "X" And Mid(setting, 59, 1) = "X" Then
                            GLB_myViewRights = 3
                        ElseIf Mid(setting, 57, 1) = "X" And Mid(setting, 58, 1) = "0" And Mid(setting, 59, 1) = "0" Then
                            GLB_myViewRights = 4
                        ElseIf Mid(setting, 57, 1) = "X" And Mid(setting, 58, 1) = "0" And Mid(setting, 59, 1) = "X" Then
                            GLB_myViewRights = 5
                        ElseIf Mid(setting, 57, 1) = "X" And Mid(setting, 58, 1) = "X" And Mid(setting, 59, 1) = "0" Then
                            GLB_myViewRights = 6
                        ElseIf Mid(setting, 57, 1) = "X" And Mid(setting, 58, 1) = "X" And Mid(setting, 59, 1) = "X" Then
                            GLB_myViewRights = 7
                        Else
                            GLB_myViewRights = 0
                        End If

                        'Vérifier si le MyBranch existe
                        mytable2.Rows.Clear()
                        ' The user's branch code is looked up in userstree to confirm that it
                        ' exists. The same lookup supplies the branch label used below.
                        mycommand2.Connection = Module1.Slave
                        mycommand2.CommandText = "SELECT * FROM userstree WHERE treeus_index=?owner"
                        mycommand2.Parameters.AddWithValue("?owner", VB.Trim(GLB_MyBranch))
                        myadapter2.SelectCommand = mycommand2
                        myadapter2.Fill(mytable2)
                        If mytable2.Rows.Count = 0 Then
                            'Le branch n'existe pas ...bar, attention
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            ' A non-empty branch missing from the tree refuses the login. An empty
                            ' branch makes the user an administrator with every right, view rights
                            ' 0 and unlocked projects, labelled "Non attribué".
                            If GLB_MyBranch <> "" Then
                                MsgBox("L'utilisateur " & GLB_LOGIN & " n'appartient pas à un groupe. Demandez à l'administrateur de lui donner un status !", MsgBoxStyle.Exclamation, "Connexion refusée")
                                SharedString1 = ""
                                SharedString2 = ""
                                SharedString3 = ""
                                conn.Dispose()
                                Exit Sub
                            Else
                                MNUUsers.Enabled = True
                                GLB_LOCKPROJECTS = False

                                GLB_Administrator = True
                                GLB_MyBranch = ""
                                GLB_MyBranchName = "Non attribué"
                                GLB_CanOrgCustomers = True
                                GLB_CanCreateCustomers = True
                                GLB_CanDeleteCustomers = True
                                GLB_CanAlterCustomers = True
                                GLB_CanCategorizeCustomers = True
                                GLB_CanOrgCompetitors = True
                                GLB_CanCreateCompetitors = True
                                GLB_CanDeleteCompetitors = True
                                GLB_CanAlterCompetitors = True
                                GLB_CanCategorizeCompetitors = True
                                GLB_CanOrgCiphers = True
                                GLB_CanCreateCiphers = True
                                GLB_CanDeleteCiphers = True
                                GLB_CanAlterCiphers = True
                                GLB_CanCategorizeCiphers = True
                                GLB_CanOrgForemen = True
                                GLB_CanCreateForemen = True
                                GLB_CanDeleteForemen = True
                                GLB_CanAlterForemen = True
                                GLB_CanCategorizeForemen = True
                                GLB_CanOrgUsers = True
                                GLB_CanCreateUsers = True
                                GLB_CanDeleteUsers = True
                                GLB_CanAlterUsers = True
                                GLB_CanCategorizeUsers = True
                                GLB_CanOrgCostEng = True
                                GLB_CanCreateCostEng = True
                                GLB_CanDeleteCostEng = True
                                GLB_CanAlterCostEng = True
                                GLB_CanCategorizeCostEng = True
                                GLB_CannotWorkInItsBranch = False
                                GLB_myViewRights = 0
                                MNULists.Enabled = True
                                MNUReports.Enabled = True
                                MNUInstall.Enabled = True
                                MNURequests.Enabled = True
                                Panel4.Visible = True
                            End If
                            'Comparaison avec niveau de rights
                        Else
                            ' Non-zero view rights build the list of scopes offered in the
                            ' Hierarchie dialog. With rights 0, the user works in their own branch
                            ' and projects stay unlocked.
                            If GLB_myViewRights > 0 Then

                                Dim response As String
                                Dim hierarchyDialog As New Hierarchie
                                Dim counter As Integer = 1
                                ' view2 still wraps mytable2, which now holds the userstree row,
                                ' so the label read here is the branch's own label. Each entry
                                ' ends with 150 blanks followed by the branch code.
                                response = Trim(view2(0).Row.Item("treeus_label")) & " (Visualisation et modifications)" & Space(150) & GLB_MyBranch
                                'Analyse du Branch à l'envers
                                hierarchyDialog.ListBox1.Items.Add(response)
                                ' The branch code is walked back in steps of four characters. Each
                                ' Left call drops the last four, and each result is looked up as
                                ' an ancestor. For example, a 12-character code gives z = 9, 5 and
                                ' 1, which queries its first 8, 4 and 0 characters.
                                For z = Len(GLB_MyBranch) - 3 To 1 Step -4
                                    mytable2.Rows.Clear()
                                    mycommand2.CommandText = "SELECT * FROM userstree WHERE treeus_index=?owner"
                                    mycommand2.Parameters.Clear()
                                    mycommand2.Parameters.AddWithValue("?owner", VB.Left(GLB_MyBranch, z - 1))
                                    myadapter2.SelectCommand = mycommand2
                                    myadapter2.Fill(mytable2)
                                    counter = counter + 1
                                    If mytable2.Rows.Count > 0 Then
                                        view2 = New DataView(mytable2)
                                        hierarchyDialog.ListBox1.Items.Add(Trim(view2(0).Row.Item("treeus_label")) & " (Visualisation seule)" & Space(150) & VB.Left(GLB_MyBranch, z - 1))
                                    End If
                                    ' counter starts at 1 for the user's own branch and grows on
                                    ' each step, whether or not a row was found. For rights above
                                    ' 1, the walk stops once counter reaches the rights value.
                                    ' Rights 3, for example, lists the own branch plus at most two
                                    ' ancestor levels, while rights 1 walks to the top.
                                    If GLB_myViewRights > 1 Then
                                        If counter >= GLB_myViewRights Then
                                            Exit For
                                        End If
                                    End If
                                Next

                                'Vus sur tout : OK-READONLY
                                If GLB_myViewRights = 1 Then
                                    ' Only rights 1 adds the entry for all projects, which carries
                                    ' an empty branch code.
                                    hierarchyDialog.ListBox1.Items.Add("Totalité des projets (Visualisation seule)" & Space(150) & "")
                                End If

                                ' The user's own branch is preselected. The shared strings are
                                ' cleared so that only values the dialog sets are read back
                                ' afterwards.
                                hierarchyDialog.ListBox1.SelectedIndex = 0
                                SharedString1 = ""
                                SharedString2 = ""
                                SharedString3 = ""

                                Me.Cursor = System.Windows.Forms.Cursors.Default
                                hierarchyDialog.ShowDialog()
                                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                                'tester les résultats
                                If SharedString3 = "OKUNLOCK" Or SharedString3 = "OKLOCK" Then
                                    GLB_MyBranchName = SharedString1
                                    GLB_MyBranch = SharedString2

                                    SharedString1 = ""
                                    SharedString2 = ""

                                    ' OKLOCK puts the session in read-only mode: user management
                                    ' and the New, Change and Delete project buttons are disabled.
                                    ' OKUNLOCK leaves them available.
                                    If SharedString3 = "OKLOCK" Then
                                        MNUUsers.Enabled = False
                                        GLB_LOCKPROJECTS = True
                                        If GLB_LOCKPROJECTS = True Then
                                            ButtonNew.Enabled = False
                                            ButtonDelete.Enabled = False
                                            ButtonChange.Enabled = False
                                        End If
                                    Else
                                        MNUUsers.Enabled = True
                                        GLB_LOCKPROJECTS = False
                                    End If
                                    'Retourner dans le programme
                                    SharedString3 = ""
                                Else
                                    Me.Cursor = System.Windows.Forms.Cursors.Default
                                    SharedString1 = ""
                                    SharedString2 = ""
                                    SharedString3 = ""
                                    conn.Close()
                                    conn.Dispose()
                                    Exit Sub
                                End If
                            Else
                                ' With rights 0, no dialog is shown. The branch label comes
                                ' straight from the userstree row, and user management stays
                                ' enabled.
                                GLB_MyBranchName = Trim(view2(0).Row.Item("treeus_label"))
                                MNUUsers.Enabled = True
                                GLB_LOCKPROJECTS = False
                            End If
                            Panel4.Visible = True
                        End If
                    Else
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        MsgBox("Le mot de passe ne correspond pas !", MsgBoxStyle.Exclamation, "Connexion refusée")
                        SharedString1 = ""
                        SharedString2 = ""
                        SharedString3 = ""
                        conn.Close()
                        conn.Dispose()
                        Exit Sub
                    End If
                End If
                ' The connection is closed once authentication and rights are settled.
                ' OpenGestData is then called and the main panels are shown.
                ConnectionClose()

                ToolBar1.Visible = True
                PlContainer.Visible = True
                Panel2.Visible = False
                OpenGestData(False)

                Panel1.Visible = True
                'Afficher le projet standard
                MyLocation = "Liste des projets"
                MNUConnectSettings.Enabled = False
                MNUConnect.Enabled = False
                MNUQuit.Enabled = True
                MNUDeconnect.Enabled = True
                MNURefresh.Enabled = True
                ' The connect items are disabled and Disconnect, Refresh and Quit enabled, with
                ' DatabaseIsLoaded set True as part of the same step.
                DatabaseIsLoaded = True
            End If
        Else
            'Identificateur
            CustomerIdentifier.Text = ""
            ' An empty login after the dialog skips every database step. Only the customer
            ' identifier is cleared and the licence item disabled.
            MyLicence.Enabled = False
        End If

        ' The shared strings are blanked once more at the end, so no login or password is left in
        ' them, whether the login completed, was skipped, or ConnectionOpen(True) failed.
        Me.Cursor = System.Windows.Forms.Cursors.Default
        SharedString1 = ""
        SharedString2 = ""
        SharedString3 = ""
    End Sub
End Class
