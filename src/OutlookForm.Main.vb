' Starts the application by running a new OutlookForm. The constructor sets the window title and
' version label, then records whether a Quick Devis folder exists under the user's application
' data.
Imports System.Data
Imports System.Net.Mail
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports PM.FilkeepModule.SizeClass
Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer

#End Region

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread, so Main carries this
    ''' attribute.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New OutlookForm())
    End Sub
    Dim ChangingStatus As Boolean = False
    Dim CheckedOnceInSession As Boolean = False

    Dim LastColumnResized As Integer = -1
    Dim TheColumnToResize As Integer = -1
    Dim AvoidOverflow As Boolean = False
    Dim EditingQUO As Boolean = False
    ''' <summary>
    ''' Visual Basic takes the upper bound here, so this holds 52 slots, indices 0 through 51.
    ''' </summary>
    Dim ArrayQUO(51) As FieldDescriptor
    Dim QuickDevisInstalled As Boolean = False




    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = "Projects Monitor 1.27"
        TransparentLabel3.Text = "1.27.01"
        Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Quick Devis"
        ' Dir returns an empty string when nothing matches, so an empty result means the folder is
        ' absent.
        If (Dir(path, FileAttribute.Directory) = "") Then
            QuickDevisInstalled = False
        Else : QuickDevisInstalled = True

        End If


        'Add any initialization after the InitializeComponent() call.

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Designer components are released only on an explicit Dispose call, not during
            ' finalization.
            If Not (components Is Nothing) Then

                components.Dispose()

            End If
        End If
        MyBase.Dispose(disposing)
    End Sub



End Class
