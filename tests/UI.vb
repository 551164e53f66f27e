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

    ''' <summary>Calls an event handler of the form, as the control's event does.</summary>
    Sub Raise(o As Object, handler As String)
        o.GetType.GetMethod(handler, Any).Invoke(o, {Nothing, EventArgs.Empty})
    End Sub
End Module
