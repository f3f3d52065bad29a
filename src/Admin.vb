Imports MySql.Data.MySqlClient

''' <summary>
''' Global administrator's dialog: the lists offered in the projects (written at once by Ajouter,
''' Renommer, Supprimer), the project numbering (rules row 1) and the settings, both written by
''' Valider and applied to the session. GLB_MustRepaintList is set when SHOWXTENDED or
''' ROUNDEDLEVEL changed, as both shape the list only at login.
''' </summary>
Public Class Admin

    ' One entry per item of ComboBox1: table, key, label and the estimates column holding the key
    Dim Tables() As String = {"projectkinds", "bidkind", "losswinreasons", "foreignfields1"}
    Dim Keys() As String = {"pro_index", "bid_index", "lwr_index", "fo1_index"}
    Dim Labels() As String = {"pro_projectkindname", "bid_bidname", "lwr_case", "fo1_name"}
    Dim UsedBy() As String = {"quo_projectkindnumber", "quo_consultkind", "quo_attrib", "quo_foreignfield1"}
    Dim Entries As DataView

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' The values BuildNumEstimate knows for each part of the project number
        Dim Parts() As String = {"Aucun", "Nom du resp. études", "Nom du R.A.", "Nom du groupe", "Numéro de client", _
            "Numéro de maître d'oeuvre", "Numéro de bureau d'études", "Numéro d'ingénierie", "Type de projet", _
            "Login de l'utilisateur", "MM.AA", "MM.AAAA", "JJ.MM.AA", "JJ.MM.AAAA", "MMAA", "MMAAAA", "JJMMAA", _
            "JJMMAAAA", "JJ", "MM", "AA", "AAAA"}
        ComboBox3.Items.AddRange(Parts)
        ComboBox4.Items.AddRange(Parts)
        ComboBox5.Items.AddRange(Parts)
        ' Any mode but the first four counts from the highest project index
        ComboBox6.Items.AddRange(New Object() {"Manuel", "Relatif au préfixe", "Relatif à la suite", "Relatif au suffixe", "Automatique"})

        ' An unknown part builds nothing, as "Aucun" does
        ComboBox3.SelectedIndex = Math.Max(ComboBox3.Items.IndexOf(GLB_Prefix), 0)
        ComboBox4.SelectedIndex = Math.Max(ComboBox4.Items.IndexOf(GLB_Next), 0)
        ComboBox5.SelectedIndex = Math.Max(ComboBox5.Items.IndexOf(GLB_Suffix), 0)
        ComboBox6.SelectedIndex = ComboBox6.Items.IndexOf(GLB_Number)
        If ComboBox6.SelectedIndex < 0 Then ComboBox6.SelectedIndex = 4
        NumericUpDown1.Value = Math.Min(Math.Max(GLB_LongPrefix, 1), 22)
        NumericUpDown2.Value = Math.Min(Math.Max(GLB_LongNext, 1), 22)
        NumericUpDown3.Value = Math.Min(Math.Max(GLB_LongSuffix, 1), 22)
        NumericUpDown4.Value = Math.Min(Math.Max(GLB_LongNumber, 1), 14)

        ' The login keeps these within 0-2, 0-2 and 1-5
        ComboBox7.SelectedIndex = GLB_StatusModify
        ComboBox8.SelectedIndex = GLB_LinksOrDocuments
        CheckBox1.Checked = GLB_ShowExtendedFields
        ComboBox9.SelectedIndex = GLB_RoundedLevel - 1

        ComboBox2.SelectedIndex = 0
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Runs SQL on the master base with parameters given as name, value, name, value...
    ''' Returns the rows touched, or -1 when the base is out of reach or refuses.
    ''' </summary>
    Private Function RunSQL(ByVal SQL As String, ByVal ParamArray NamesAndValues() As Object) As Integer
        Dim MyCommand As New MySqlCommand(SQL)
        Dim i As Integer
        RunSQL = -1
        For i = 0 To NamesAndValues.Length - 2 Step 2
            MyCommand.Parameters.AddWithValue(NamesAndValues(i), NamesAndValues(i + 1))
        Next
        If Outl.ConnectionOpen(False) = True Then
            Try
                MyCommand.Connection = Master()
                RunSQL = MyCommand.ExecuteNonQuery()
            Catch myerror As MySqlException
                MsgBox("Impossible de mettre à jour la base." & vbCrLf & vbCrLf & myerror.Message, MsgBoxStyle.Critical, "Mise à jour impossible")
            End Try
            Outl.ConnectionClose()
        Else
            Outl.CloseTheConnection()
        End If
    End Function

    ' Reads the chosen list into Entries and ListBox1, sorted by label as the projects' combos
    Private Sub FillList()
        Dim MyCommand As New MySqlCommand
        Dim MyAdapter As New MySqlDataAdapter
        Dim MyTable As New DataTable
        Dim i As Integer = ComboBox1.SelectedIndex

        ListBox1.Items.Clear()
        Button4.Enabled = False
        Button5.Enabled = False
        If Outl.ConnectionOpen(True) = False Then
            Outl.CloseTheConnection()
            Exit Sub
        End If
        MyCommand.Connection = Slave()
        MyCommand.CommandText = "SELECT * FROM " & Tables(i)
        MyAdapter.SelectCommand = MyCommand
        MyAdapter.Fill(MyTable)
        Outl.ConnectionClose()
        Entries = New DataView(MyTable)
        Entries.Sort = "[" & Labels(i) & "]"
        For Each Entry As DataRowView In Entries
            ListBox1.Items.Add(Entry(Labels(i)))
        Next
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Only the reasons have a category
        ComboBox2.Enabled = (ComboBox1.SelectedIndex = 2)
        TextBox1.Text = ""
        FillList()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Button4.Enabled = (ListBox1.SelectedIndex >= 0)
        Button5.Enabled = Button4.Enabled
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        TextBox1.Text = ListBox1.Text
        If ComboBox1.SelectedIndex = 2 Then
            ' The projects file any other category under "non étudiées"
            ComboBox2.SelectedIndex = ComboBox2.Items.IndexOf(Entries(ListBox1.SelectedIndex)("lwr_losswin"))
            If ComboBox2.SelectedIndex < 0 Then ComboBox2.SelectedIndex = 3
        End If
    End Sub

    ' Ajouter (Button3) and Renommer (Button4) write the label and, for the reasons, the category
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click, Button4.Click
        Dim i As Integer = ComboBox1.SelectedIndex
        Dim Fields As String = Labels(i) & "=?label" & IIf(i = 2, ",lwr_losswin=?category", "")

        If Trim(TextBox1.Text) = "" Then
            MsgBox("Le libellé n'a pas été spécifié !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Libellé manquant")
            TextBox1.Focus()
            Exit Sub
        End If
        If sender Is Button3 Then
            RunSQL("INSERT INTO " & Tables(i) & " SET " & Fields, "?label", Trim(Chars4SQL(TextBox1.Text)), "?category", ComboBox2.Text)
        Else
            RunSQL("UPDATE " & Tables(i) & " SET " & Fields & " WHERE " & Keys(i) & "=?key", "?label", Trim(Chars4SQL(TextBox1.Text)), _
                "?category", ComboBox2.Text, "?key", Entries(ListBox1.SelectedIndex)(Keys(i)))
        End If
        TextBox1.Text = ""
        FillList()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i As Integer = ComboBox1.SelectedIndex

        If MsgBox("Etes vous certain de vouloir supprimer : " & ListBox1.Text & " ?", 33 + 256, "Supprimer l'élément ?") <> 1 Then Exit Sub
        ' Nothing is deleted while a project holds the key
        If RunSQL("DELETE FROM " & Tables(i) & " WHERE " & Keys(i) & "=?key AND NOT EXISTS (SELECT quo_index FROM estimates WHERE " & UsedBy(i) & "=?key)", _
                  "?key", Entries(ListBox1.SelectedIndex)(Keys(i))) = 0 Then
            MsgBox("Impossible de supprimer : " & ListBox1.Text & " car il est utilisé par au moins un projet !", 48, "Elément utilisé")
            Exit Sub
        End If
        TextBox1.Text = ""
        FillList()
    End Sub

    ' Valider writes rules row 1 and the four settings anew, then applies them to the session
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If RunSQL("DELETE FROM rules WHERE rules_internalindex = 1;" & _
            "INSERT INTO rules (rules_internalindex,rules_prefix,rules_next,rules_suffix,rules_number,rules_longprefix,rules_longnext,rules_longsuffix,rules_longnumber) " & _
            "VALUES (1,?prefix,?next,?suffix,?number,?longprefix,?longnext,?longsuffix,?longnumber);" & _
            "DELETE FROM settings WHERE set_variablename IN ('STATUSMODIFY','DOCSORLINKS','SHOWXTENDED','ROUNDEDLEVEL');" & _
            "INSERT INTO settings (set_variablename,set_variablevalue) VALUES ('STATUSMODIFY',?status),('DOCSORLINKS',?docs),('SHOWXTENDED',?xtended),('ROUNDEDLEVEL',?rounded)", _
            "?prefix", ComboBox3.Text, "?next", ComboBox4.Text, "?suffix", ComboBox5.Text, "?number", ComboBox6.Text, _
            "?longprefix", CInt(NumericUpDown1.Value), "?longnext", CInt(NumericUpDown2.Value), "?longsuffix", CInt(NumericUpDown3.Value), _
            "?longnumber", CInt(NumericUpDown4.Value), "?status", Format(ComboBox7.SelectedIndex, "0"), "?docs", Format(ComboBox8.SelectedIndex, "0"), _
            "?xtended", IIf(CheckBox1.Checked, "1", "0"), "?rounded", Format(ComboBox9.SelectedIndex + 1, "0")) < 0 Then Exit Sub

        GLB_Prefix = ComboBox3.Text
        GLB_Next = ComboBox4.Text
        GLB_Suffix = ComboBox5.Text
        GLB_Number = ComboBox6.Text
        GLB_LongPrefix = NumericUpDown1.Value
        GLB_LongNext = NumericUpDown2.Value
        GLB_LongSuffix = NumericUpDown3.Value
        GLB_LongNumber = NumericUpDown4.Value
        GLB_StatusModify = ComboBox7.SelectedIndex
        GLB_LinksOrDocuments = ComboBox8.SelectedIndex
        ' The columns and decimals are laid out at login: the caller then closes the session
        GLB_MustRepaintList = (CheckBox1.Checked <> GLB_ShowExtendedFields) Or (ComboBox9.SelectedIndex + 1 <> GLB_RoundedLevel)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
