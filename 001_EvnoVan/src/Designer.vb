''' <summary>
''' Its code sits in the designer-generated part of this class.
''' </summary>
Friend Class Designer

End Class
