' One filter's price per person: its description as the caption, the price as Text.
Public Class ucPricePerPerson

    Public Property FilterFlag As Integer

    Public Property FilterDesc As String
        Get
            Return lblFilterDesc.Text
        End Get
        Set(value As String)
            lblFilterDesc.Text = value
        End Set
    End Property

    Public Overrides Property Text As String
        Get
            Return lblPrice.Text
        End Get
        Set(value As String)
            lblPrice.Text = value
        End Set
    End Property

End Class
