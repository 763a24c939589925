Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Boxes

    ' Runs Action while a timer closes every window but UnderTest (the message boxes that
    ' block), and returns the texts that they showed.
    Function Shown(ByVal Action As Action, Optional ByVal UnderTest As Form = Nothing) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Closer As New Timer With {.Interval = 100}
        AddHandler Closer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If Box IsNot UnderTest Then
                                            Texts.Add(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                                            Box.Close()
                                        End If
                                    Next
                                End Sub
        Closer.Start()
        Action()
        Closer.Dispose()
        Return Texts
    End Function

End Module
