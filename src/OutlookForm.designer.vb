Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents DesignerQuote As System.Windows.Forms.TextBox
    Friend WithEvents ArchitectQuote As System.Windows.Forms.TextBox
    Friend WithEvents ForemanQuote As System.Windows.Forms.TextBox
    Friend WithEvents CustomerQuote As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Button
    Friend WithEvents LabelEstimate As System.Windows.Forms.TextBox
    Friend WithEvents IngeCTN As System.Windows.Forms.ComboBox
    Friend WithEvents BeCTN As System.Windows.Forms.ComboBox
    Friend WithEvents ForemanCTN As System.Windows.Forms.ComboBox
    Friend WithEvents ClientCTN As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonChange As System.Windows.Forms.Button
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents ComboResult As System.Windows.Forms.ComboBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents ComboRevision As System.Windows.Forms.ComboBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents ComboStudy As System.Windows.Forms.ComboBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents ComboKindAO As System.Windows.Forms.ComboBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents ComboProjectKind As System.Windows.Forms.ComboBox
    Friend WithEvents CurrencyEstimate As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents AmountEstimate As System.Windows.Forms.TextBox
    Friend WithEvents DateTimeAnswer As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CommentEstimate As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumEstimate As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Comboreasonlost As System.Windows.Forms.ComboBox
    Friend WithEvents ComboReasonWon As System.Windows.Forms.ComboBox
    Friend WithEvents Bilans As System.Windows.Forms.Panel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TNAVsDevis As System.Windows.Forms.Label
    Friend WithEvents NAVsDevis As System.Windows.Forms.Label
    Friend WithEvents NAvsprojects As System.Windows.Forms.Label
    Friend WithEvents percentNA As System.Windows.Forms.Label
    Friend WithEvents NbNA As System.Windows.Forms.Label
    Friend WithEvents amountNA As System.Windows.Forms.Label

End Class
