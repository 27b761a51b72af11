' A text box that hands every key message other than 258 to the base handling, and marks 258
' messages handled so the box never sees them.
Imports System
Imports System.Windows.Forms
Public Class DevanagariKeyboard
 Inherits TextBox


 Private EscapeFlag As Boolean
      Private mTypingStyle As String
 Private LastCh As String


 Protected Overrides Function ProcessKeyMessage(ByRef m As Message) As Boolean
     If m.Msg <> 258 Then
         Return MyBase.ProcessKeyMessage(m)
     End If
     Dim ch As Integer = m.WParam.ToInt32()
     Return True
 End Function
End Class
