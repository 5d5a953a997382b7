Imports DrataLin.DataTypes
''' <summary>
''' Represents an object that includes an order element that needs to be returned upon completion of a request
''' </summary>
Public Interface IIncludesOrderOnResponse

    ''' <summary>
    ''' The property is read-write, so the handler can attach the order before the response is
    ''' returned.
    ''' </summary>
    Property Order As Order

End Interface
