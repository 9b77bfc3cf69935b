''' <summary>Declared by the main window for a speech field selection that it never opens.</summary>
Public Class frmSelectSpeechFields
    Inherits System.Windows.Forms.Form
End Class
