'*****************************************************************************************************/
'UiCallback.vb
'A parameterless method run on the UI thread through Control.Invoke.
'*****************************************************************************************************/
Public Delegate Sub UiCallback()
