Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The images the toolkit's forms share, from the toolkit's resources.
    '''</summary>
    Friend Module CommonImages

        '''<summary>
        '''  The document image of the data file list (16 x 16).
        '''</summary>
        Friend ReadOnly Property Document_16() As System.Drawing.Bitmap
            Get
                Return CType(Resources.ResourceManager.GetObject("Document_16", Resources.Culture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
