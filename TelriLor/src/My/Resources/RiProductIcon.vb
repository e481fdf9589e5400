Namespace My.Resources

    ''' <summary>
    ''' The product's window icon: a plain square of the product colour, made once.
    ''' </summary>
    Friend Module RiProductIcon

        Private mRadiant As Icon

        Friend ReadOnly Property Radiant As Icon
            Get
                If mRadiant Is Nothing Then
                    Using square As New Bitmap(32, 32)
                        Using g As Graphics = Graphics.FromImage(square)
                            g.Clear(Color.SteelBlue)
                        End Using
                        mRadiant = Icon.FromHandle(square.GetHicon)
                    End Using
                End If
                Return mRadiant
            End Get
        End Property

    End Module

End Namespace
