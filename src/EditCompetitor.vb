''' <summary>
''' Dialog that edits one concurrent and its contact, SharedString13 being "FORNEW" or "FOREDIT".
''' In and out: SharedString1 number, 12 company, 8 address, 9 postal code, 10 city, 2 gender,
''' 3 contact name, 4 telephone, 5 fax, 6 email, 7 comment; the caller writes the row.
''' </summary>
Public Class EditCompetitor

    ''' <summary>
    ''' The constructor copies the shared strings into the text boxes and picks the gender in
    ''' ComboBox1. It also keeps the received number in OldNumber, so that Button1 can tell whether
    ''' the user changed it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        TextBox1.Text = SharedString1
        TextBox12.Text = SharedString12
        TextBox8.Text = SharedString8
        TextBox9.Text = SharedString9
        TextBox10.Text = SharedString10
        TextBox3.Text = SharedString3
        TextBox4.Text = SharedString4
        TextBox5.Text = SharedString5
        TextBox6.Text = SharedString6
        TextBox7.Text = SharedString7
        OldNumber = SharedString1

        ComboBox1.Items.AddRange(New String() {"Monsieur", "Messieurs", "Madame", "Mesdames", "Mademoiselle", "Mesdemoiselles"})
        ' A gender not in the list (an empty column) falls back to "Monsieur".
        ComboBox1.SelectedIndex = Math.Max(0, ComboBox1.FindStringExact(SharedString2))

    End Sub

#Region "Declarations"
    ''' <summary>
    ''' This is the number as passed in. Button1 compares the trimmed number box with it, and only a
    ''' new record or a different number triggers the duplicate query.
    ''' </summary>
    Dim OldNumber As String
#End Region

    ''' <summary>
    ''' Cancel closes without writing back, so the shared strings keep the values the caller passed
    ''' in. SharedString14 is left untouched.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' OK checks the number, looks it up for duplicates when needed, hands the trimmed values back
    ''' and clears SharedString14. For example, in FOREDIT mode an unchanged "C12" skips the query.
    ''' Changing it to "C13" queries competitors, and if a row is found the dialog stays open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim MyCommand As New MySql.Data.MySqlClient.MySqlCommand
        Dim MyDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MyDataTable As New DataTable

        If Trim(TextBox1.Text) = "" Then
            MsgBox("Le numéro de concurrent n'a pas été spécifié !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Numéro de concurrent manquant")
            TextBox1.Focus()
            Exit Sub
        End If

        ' As in EditCustomer: a new record, or a number changed from the one received, must not be
        ' in the table yet.
        If (SharedString13 = "FORNEW") Or (Not (Trim(TextBox1.Text) = OldNumber)) Then

            ' When ConnectionOpen returns False, CloseTheConnection runs and no lookup is made, so
            ' the values are still handed back below.
            If Outl.ConnectionOpen(True) Then

                MyCommand.Connection = Slave()
                MyCommand.CommandText = "SELECT com_index FROM competitors WHERE com_number = ?checknumber"
                ' The parameter carries the trimmed number, the same value that is later written
                ' to SharedString1.
                MyCommand.Parameters.AddWithValue("?checknumber", Trim(TextBox1.Text))
                MyDataAdapter.SelectCommand = MyCommand
                MyDataAdapter.Fill(MyDataTable)

                ' The connection is closed before the rows are counted, because Fill has already
                ' copied the result into MyDataTable.
                Outl.ConnectionClose()

                If MyDataTable.Rows.Count > 0 Then
                    MsgBox("Le numéro de concurrent : " & Trim(TextBox1.Text) & " existe déjà dans la liste des concurrents !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Numéro de concurrent existant")
                    TextBox1.Focus()
                    Exit Sub
                End If

            Else
                Outl.CloseTheConnection()
            End If

        End If

        ' The values are written back only after every check has passed. Each Exit Sub above
        ' leaves all the shared strings as they were received.
        SharedString1 = Trim(TextBox1.Text)
        SharedString12 = Trim(TextBox12.Text)
        SharedString8 = Trim(TextBox8.Text)
        SharedString9 = Trim(TextBox9.Text)
        SharedString10 = Trim(TextBox10.Text)
        ' The gender is taken from the combo text without trimming, because it always comes from
        ' the fixed list.
        SharedString2 = ComboBox1.Text
        SharedString3 = Trim(TextBox3.Text)
        SharedString4 = Trim(TextBox4.Text)
        SharedString5 = Trim(TextBox5.Text)
        SharedString6 = Trim(TextBox6.Text)
        SharedString7 = Trim(TextBox7.Text)

        ' SharedString14 is cleared only on this successful path. Cancel and failed checks do not
        ' clear it.
        SharedString14 = ""

        Me.Close()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        AllowEverythingButSQL(TextBox1)
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        AllowEverythingButSQL(TextBox12)
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        AllowEverythingButSQL(TextBox8)
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        AllowEverythingButSQL(TextBox9)
    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        AllowEverythingButSQL(TextBox10)
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        AllowEverythingButSQL(TextBox3)
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' Telephone and fax use the phone filter, while the other text boxes handled here use
        ' AllowEverythingButSQL.
        AllowEverythingButPhone(TextBox4)
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        AllowEverythingButPhone(TextBox5)
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        AllowEverythingButSQL(TextBox6)
    End Sub

End Class
