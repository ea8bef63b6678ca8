Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Threading.Timer
Imports GlacialComponents.Controls
Imports System.IO.File
Imports Microsoft.VisualBasic.FileIO
Imports FileLoggerRuntime


Partial Public Class FileLogger
    Inherits System.Windows.Forms.Form

End Class
