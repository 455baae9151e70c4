Imports System.Drawing.Text

Partial Public Class Form0_Main
    Inherits System.Windows.Forms.Form

End Class
