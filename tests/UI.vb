Imports System.Reflection

''' <summary>Drives the programs' forms as a user would: answers their modal dialogs.</summary>
Module UI
    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Runs action; each modal form that it opens meanwhile is handed to answer once.</summary>
    Function Answering(action As Action, answer As Action(Of Form)) As List(Of Form)
        Dim seen As New List(Of Form)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                     If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                         seen.Add(f)
                                         answer(f)
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            action()
        Finally
            tmr.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Lets the forms work until done, for three seconds at most.</summary>
    Sub WaitFor(done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(3)
        While Not done() AndAlso Now < until
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>Presses the button with this text on the form.</summary>
    Sub Press(f As Control, text As String)
        For Each c As Control In f.Controls
            If TypeOf c Is IButtonControl AndAlso c.Text.Replace("&", "") = text Then
                CType(c, IButtonControl).PerformClick()
                Return
            End If
            Press(c, text)
        Next
    End Sub

    ''' <summary>A member of the form that the program keeps private.</summary>
    Function Part(o As Object, name As String) As Object
        Dim p As PropertyInfo = o.GetType.GetProperty(name, Any)
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType.GetField(name, Any).GetValue(o))
    End Function

    ''' <summary>Calls a method of the form that the program keeps private: an event handler by default.</summary>
    Function Raise(o As Object, name As String, ParamArray args As Object()) As Object
        Dim m As MethodInfo = o.GetType.GetMethod(name, Any)
        Return m.Invoke(o, If(args.Length > 0 OrElse m.GetParameters.Length = 0, args, {Nothing, EventArgs.Empty}))
    End Function

    ''' <summary>Presses a key (with its modifiers) in the control.</summary>
    Sub Send(c As Control, key As Keys)
        GetType(Control).GetMethod("OnKeyDown", Any).Invoke(c, {New KeyEventArgs(key)})
    End Sub
End Module
