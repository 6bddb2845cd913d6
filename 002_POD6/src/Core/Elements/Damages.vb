' Serializable list of damage photo records, each pairing an item barcode with its image paths.
Namespace Core.Elements
    <Serializable()> Public Class Damages
        Inherits SerialBase(Of Damages)

        Public Items As New List(Of DamagePhoto)

        Public Structure DamagePhoto
            Public Barcode As String
            Public ImagesPath As ArrayList
        End Structure


    End Class
End Namespace
