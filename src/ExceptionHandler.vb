''' <summary>
''' Error dialog of DataAccess. The caller sets msg2 to the exception's message and TextBox1 to its
''' stack trace, then shows it modally.
''' </summary>
Public Class ExceptionHandler
End Class
