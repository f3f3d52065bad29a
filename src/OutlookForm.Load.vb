' The form keeps its panels laid out when it is resized and prepares its start-up state when it
' loads. Resize centres the editing and filter panels on the width of Devis, and stretches the
' summary panels and the study list, each with a minimum width. Load sets which menus and panels
' can be used, reads connection settings from a per-user ini file in a fixed line order, and fills
' the choice lists of the input and filter combo boxes. All panels are then hidden before
' FillFiltersBox sets the first filter values.
Imports MySql.Data.MySqlClient
Imports System.Threading.Thread

Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

#Region " Icrosoft Outlook UI Routines "

    Private Sub OutlookForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Centre tous les panels
        Dim _x As Integer
        ' The offset is the centring margin, e.g. a form 1000 wide and Devis 800 wide gives 100.
        ' When the form is narrower than Devis, the value is clamped to 0 so that no panel starts
        ' past the left edge.
        _x = CInt((Me.Width - Devis.Width) / 2)
        If _x < 0 Then _x = 0
        Devis.Left = _x
        DevisExt.Left = _x
        FilterExt.Left = _x
        Filtres.Left = _x

        ' Etire le panel de bilan
        Bilans.Left = 3
        BilansExt.Left = 3
        ' Below a form width of 891, the summary panels keep 872 pixels (891 minus 19) rather than
        ' shrinking further.
        If Me.Width < 891 Then
            Bilans.Width = 891 - 19
            BilansExt.Width = 891 - 19
        Else
            Bilans.Width = Me.Width - 19
            BilansExt.Width = Me.Width - 19
        End If

        ' Etire le grid d'études
        _x = Bilans.Width - 520 - 7
        If _x < 344 Then _x = 344
        ListView1.Width = _x
    End Sub

    Private Sub OutlookForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '=== Désactive les options de menus inaccessibles
        MNUConnectSettings.Enabled = True
        MNUConnect.Enabled = True
        ' Only connection settings, connecting and quitting stay available until a connection is
        ' made.
        MNUDeconnect.Enabled = False
        MNURefresh.Enabled = False
        MNUXport2XL.Enabled = False
        MNUDocs.Enabled = False
        MnuQD.Enabled = False
        MNUQuit.Enabled = True

        '=== Initialise quelques variables
        Outl = Me
        DatabaseIsLoaded = False
        MyLocation = ""

        '=== Initialises quelques panels et menus
        ToolBar1.Enabled = False
        DataGrid1.Enabled = False
        Devis.Enabled = False
        MNUAdmin.Visible = False
        MNUDisplay.Visible = False

        '=== Recherche, voire, création du répertoire et
        '=== du fichier d'adresse mémoire
        Dim i As Integer
        Dim folder As String
        folder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor"

        ' Dir returns an empty string when the folder is missing. If the folder cannot be created,
        ' End stops the whole application.
        If Dir(folder, FileAttribute.Directory) = "" Then
            Try
                MkDir(folder)
            Catch ex As Exception
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("Impossible de créer le répertoire : " & folder & " !", MsgBoxStyle.Critical)
                End
            End Try
        End If

        Dim filename As String, Junk As String
        filename = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Projects Monitor\LogAddress.ini"
        If Dir(filename, FileAttribute.Normal) <> "" Then
            Try
                Using cin As New System.IO.StreamReader(filename)
                ' The first line is skipped, then address, login, password, auto-load flag and
                ' database are read in that order. A non-numeric flag throws, and the outer Catch
                ' then clears every setting.
                Junk = cin.ReadLine
                Remote_Address = cin.ReadLine
                Remote_Login = cin.ReadLine
                Remote_Password = cin.ReadLine
                Remote_AutoLoad = CType(cin.ReadLine, Integer)
                Remote_Database = cin.ReadLine
                Try
                    ' The replication block is optional. A failure here is swallowed, so the
                    ' values read above are kept.
                    Remote_SlaveAddress = cin.ReadLine
                    Remote_LoginSlave = cin.ReadLine
                    Remote_PasswordSlave = cin.ReadLine
                    Remote_Replicate = CType(cin.ReadLine, Integer)
                Catch
                End Try
                cin.Close()
                End Using

                If Remote_AutoLoad = True Then AutoloadTimer.Enabled = True
            Catch
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("Impossible de lire le fichier : " & filename & " !", MsgBoxStyle.Critical)
                Remote_Address = ""
                Remote_Login = ""
                Remote_Password = ""
                Remote_AutoLoad = 0
                Remote_Database = ""
                Remote_SlaveAddress = ""
                Remote_LoginSlave = ""
                Remote_PasswordSlave = ""
                Remote_Replicate = 0
            End Try
        Else
            ' With no settings file, every connection setting starts empty or zero.
            Remote_Address = ""
            Remote_Login = ""
            Remote_Password = ""
            Remote_AutoLoad = 0
            Remote_Database = ""
            Remote_SlaveAddress = ""
            Remote_LoginSlave = ""
            Remote_PasswordSlave = ""
            Remote_Replicate = 0
        End If

        '=== Initialises les Combo Box de saisie
        ComboStudy.Items.Clear()
        ComboStudy.Items.Add("oui")
        ComboStudy.Items.Add("non")

        ComboFltStudy.Items.Clear()
        ' The filter lists begin with an empty entry, which the input lists lack.
        ComboFltStudy.Items.Add("")
        ComboFltStudy.Items.Add("oui")
        ComboFltStudy.Items.Add("non")

        ComboResult.Items.Clear()
        ComboResult.Items.Add("en cours")
        ComboResult.Items.Add("gagné")
        ComboResult.Items.Add("perdu")
        ComboResult.Items.Add("sans suite")
        ComboResult.Items.Add("non spécifié")

        OrderBox.Items.Clear()
        OrderBox.Items.Add("non")
        OrderBox.Items.Add("prévue")
        OrderBox.Items.Add("reçue")

        fltOrder.Items.Clear()
        fltOrder.Items.Add("")
        fltOrder.Items.Add("non")
        fltOrder.Items.Add("prévue")
        fltOrder.Items.Add("reçue")

        ComboFltResult.Text = ""
        ListFltResult.Items.Clear()
        ' Every result, including the [Tous] entry, starts checked.
        ListFltResult.Items.Add("[Tous]", True)
        ListFltResult.Items.Add("non spécifié", True)
        ListFltResult.Items.Add("en cours", True)
        ListFltResult.Items.Add("gagné", True)
        ListFltResult.Items.Add("perdu", True)
        ListFltResult.Items.Add("sans suite", True)
        ListFltResult.Height = 92

        ComboRevision.Items.Clear()
        ComboRevision.Items.Add("")
        SetDefaultValuesInFilter()
        ' Revision choices are an empty entry followed by the codes returned by
        ' XLRoutines.GetSpreadSheetLetters for 1 through 255.
        For i = 1 To 255
            ComboRevision.Items.Add(XLRoutines.GetSpreadSheetLetters(i))
        Next

        '=== Rend invisible tous les panels
        Bilans.Visible = False
        Filtres.Visible = False
        Devis.Visible = False
        DevisExt.Visible = False
        FilterExt.Visible = False
        ' Every panel starts hidden, whatever the state of the menus set above.
        BilansExt.Visible = False

        '=== Place les premières valeurs de filtres
        FillFiltersBox()
    End Sub

#End Region

End Class
