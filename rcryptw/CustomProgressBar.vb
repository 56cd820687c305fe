''' <summary>
''' Sets the progress bar's value so that the new value is drawn at once.
''' </summary>
Public Class CustomProgressBar
    ' 現在のプログレスバーの値
    Public Property 現在の値 As Integer
        Get
            Return Me.Value
        End Get

        Set
            If Me.Value < value Then
                If value < Maximum Then
                    Me.Value = value + 1
                    Me.Value = value
                Else
                    ' At Maximum, the limit is raised briefly so value+1 stays legal: for 100 of
                    ' 100, Maximum becomes 101, Value goes to 101 then 100, and Maximum returns to
                    ' 100.
                    Maximum = Maximum + 1
                    Me.Value = value + 1
                    Me.Value = value
                    Maximum = Maximum - 1
                End If
            Else
                Me.Value = value
            End If
        End Set
    End Property
End Class
