''' <summary>
''' A parameterless delegate. frmRegister passes SetRegForm and SetMainForm through it to Invoke,
''' so they run on the form's own thread when the registration client answers on another thread.
''' </summary>
Public Delegate Sub DelegateSub()
