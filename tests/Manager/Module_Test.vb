Imports System.Reflection

''' <summary>
''' Runs a form's private handler as a click would, and answers every message box and question box
''' that it opens (a question with Yes).
''' </summary>
Module Module_Test
    Public Sub Click(ByVal Target As Form, ByVal Handler As String)
        Dim Answerer As New Timer With {.Interval = 100}
        AddHandler Answerer.Tick, Sub()
                                      For Each Box As Form In Application.OpenForms.Cast(Of Form).ToArray
                                          If TypeOf Box Is Form_QuetionBox Then CType(Box, Form_QuetionBox).Result = True
                                          If TypeOf Box Is Form_MessageBox OrElse TypeOf Box Is Form_QuetionBox Then Box.Close()
                                      Next
                                  End Sub
        Answerer.Start()
        Try
            Target.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Target, New Object() {Nothing, EventArgs.Empty})
        Finally
            Answerer.Dispose()
        End Try
    End Sub
End Module
