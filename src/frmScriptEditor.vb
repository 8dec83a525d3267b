''' <summary>
''' Form that shows the loaded script in txtEditScript and that script's errors in showErrors.
''' </summary>
Public Class frmScriptEditor

End Class
