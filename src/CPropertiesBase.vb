Imports System.ComponentModel

''' <summary>
''' Base of the option classes shown in the property grid. Raises the events the activity
''' listens to when an option changes.
''' </summary>
Public Class CPropertiesBase

    Private _loadingLocalProperty As Boolean = False

    Public Event DocumentRefresh(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DocumentGenerate(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ChangeSquareSize(ByVal sender As Object, ByVal e As ZallaLor.CrosswordFactory.MyEventArgs.ChangeSquareSizeEventArgs)

    ''' <summary>Set while one setter changes another, so the document refreshes once.</summary>
    <Browsable(False)> _
    Public Property LoadingLocalProperty() As Boolean
        Get
            Return _loadingLocalProperty
        End Get
        Set(ByVal Value As Boolean)
            _loadingLocalProperty = Value
        End Set
    End Property

    ''' <summary>Asks the activity to redraw with the current options.</summary>
    Protected Sub FireDocumentRefresh()
        RaiseEvent DocumentRefresh(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Asks the activity to build a new puzzle.</summary>
    Protected Sub FireDocumentGenerate()
        RaiseEvent DocumentGenerate(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Tells the activity the square size changed.</summary>
    Protected Sub FireChangeSquareSize(ByVal sngSize As Single)
        RaiseEvent ChangeSquareSize(Me, New ZallaLor.CrosswordFactory.MyEventArgs.ChangeSquareSizeEventArgs(sngSize))
    End Sub

End Class
