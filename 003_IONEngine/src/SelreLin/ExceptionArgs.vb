Namespace SelreLin
    ''' <summary>
    ''' Class that represents the event that is passed to the Exception event handler
    ''' </summary>
    Public Class ExceptionArgs
        Inherits EventArgs

        '' Private variable to store the Exception
        Private _exception As Exception

        ''' <summary>
        ''' Gets or sets the Exception
        ''' </summary>
        ''' <value>Exception</value>
        ''' <returns>Exception</returns>
        Friend Property [Exception]() As Exception
            Get
                '' Return the Exception
                Return _exception
            End Get
            Set(ByVal Value As Exception)
                '' Set the Exception
                _exception = Value
            End Set
        End Property

    End Class

End Namespace
