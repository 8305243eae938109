' The dialog that BtnSettings opens. No setting is read anywhere yet, so it is a plain form.
Public Class FrmSettings
    Inherits Form
End Class
