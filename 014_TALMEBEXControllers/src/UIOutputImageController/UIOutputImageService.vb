Imports TALMEBEX.UIOutputImageController.Interface.BusinessEntities
Imports TALMEBEX.UIOutputImageController.Interface.Services

Namespace UIOutputImageController.Interface.BusinessEntities

    ''' <summary>
    ''' An image printed on output: "CLNS" the page header, "BRST" the page footer.
    ''' </summary>
    <Serializable()> _
    Public Class cUIOutputImage

        Private _imageTypeCd As String
        Private _outputImage As Byte()

        Public Property ImageTypeCd() As String
            Get
                Return _imageTypeCd
            End Get
            Set(ByVal value As String)
                _imageTypeCd = value
            End Set
        End Property

        ''' <summary>
        ''' The image file's bytes (PNG).
        ''' </summary>
        Public Property OutputImage() As Byte()
            Get
                Return _outputImage
            End Get
            Set(ByVal value As Byte())
                _outputImage = value
            End Set
        End Property

    End Class

End Namespace

Namespace UIOutputImageController.Interface.Services

    Public Interface IUIOutputImageService

        ''' <summary>
        ''' Every output image.
        ''' </summary>
        Function GetUIOutputImages() As ClientList(Of cUIOutputImage)

    End Interface

End Namespace

Namespace UIOutputImageController.Services

    ''' <summary>
    ''' Output images read from Data\images.xml, where each image is held as base64 text.
    ''' </summary>
    Public Class UIOutputImageService
        Implements IUIOutputImageService

        Private ReadOnly _dataFolder As String

        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <param name="dataFolder">Folder holding images.xml; Nothing for the Data folder beside the assembly.</param>
        Public Sub New(ByVal dataFolder As String)
            _dataFolder = dataFolder
        End Sub

        Public Function GetUIOutputImages() As ClientList(Of cUIOutputImage) Implements IUIOutputImageService.GetUIOutputImages
            Dim images As New ClientList(Of cUIOutputImage)
            For Each row As XElement In ReferenceData.Load(_dataFolder, "images.xml").Elements("image")
                images.Add(New cUIOutputImage With {.ImageTypeCd = ReferenceData.Code(row, "type"), .OutputImage = Convert.FromBase64String(row.Value.Trim())})
            Next
            Return images
        End Function

    End Class

End Namespace
