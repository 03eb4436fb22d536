Option Strict On
Option Explicit On
Option Infer Off


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

End Class
