Partial Public Class clsAppContacts
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuNBFirstField As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNBOneFieldLeft As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNBOneFieldRight As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNB5FieldsRight As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNB5FieldsLeft As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNBLastField As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNBPrevRec As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNBNextRec As System.Windows.Forms.MenuItem
    Friend WithEvents txtSpeech As Pronto.Controls.TextBox
    Friend WithEvents MenuNBFirstRec As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNBLastRec As System.Windows.Forms.MenuItem
    Friend WithEvents txtSpeechType As Pronto.Controls.TextBox
    Friend WithEvents edtBrlField As Pronto.Controls.TextBox
    Friend WithEvents CommandTimer As System.Windows.Forms.Timer
    Friend WithEvents LabelDisplay As System.Windows.Forms.Label
    Friend WithEvents LabelEdits As System.Windows.Forms.Label
    Friend WithEvents LabelSortkeys As System.Windows.Forms.Label
    Friend WithEvents LabelSearchkeys As System.Windows.Forms.Label
    Friend WithEvents LabelSearch As System.Windows.Forms.Label
    Friend WithEvents MenuDialNumber As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSendSMS As System.Windows.Forms.MenuItem
    Friend WithEvents MenuWriteContactDataInXMLFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuReadContactDataInXMLFile As System.Windows.Forms.MenuItem
End Class
