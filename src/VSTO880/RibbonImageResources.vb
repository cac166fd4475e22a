Namespace VSTO880
''' <summary>The ribbon's images. The art is not part of the source: each name gives a blank placeholder.</summary>
Friend NotInheritable Class RibbonImageResources
    ''' <summary>
    ''' Every member is Shared, and the private constructor keeps the class from being instantiated.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Every call builds a new 32 by 32 bitmap. With the default 32-bit ARGB format its pixels
    ''' start at zero, so the image is fully transparent.
    ''' </summary>
    Private Shared Function Blank() As System.Drawing.Bitmap
        Return New System.Drawing.Bitmap(32, 32)
    End Function
    ''' <summary>
    ''' Each accessor returns a fresh Blank() result, so two calls never give the same object. The
    ''' caller owns each bitmap and should dispose of it when it is no longer needed.
    ''' </summary>
    Friend Shared Function ws() As System.Drawing.Bitmap
        Return Blank()
    End Function
    ''' <summary>
    ''' Every accessor here yields the same transparent image, so the ribbon shows them all the same
    ''' way.
    ''' </summary>
    Friend Shared Function wt() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function wu() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function wv() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function ww() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function wx() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function wy() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function wz() As System.Drawing.Bitmap
        Return Blank()
    End Function
    ''' <summary>
    ''' From here on the accessors follow the same pattern. A new image name needs one more Shared
    ''' Function that returns Blank().
    ''' </summary>
    Friend Shared Function xa() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xb() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xc() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xd() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xe() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xf() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xg() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xh() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xi() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xj() As System.Drawing.Bitmap
        Return Blank()
    End Function
    ''' <summary>
    ''' Bitmaps are not cached, so repeated calls each allocate a new 32 by 32 image.
    ''' </summary>
    Friend Shared Function xk() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xl() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xm() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xn() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xo() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xp() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xq() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xr() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xs() As System.Drawing.Bitmap
        Return Blank()
    End Function
    Friend Shared Function xt() As System.Drawing.Bitmap
        Return Blank()
    End Function
    ''' <summary>
    ''' Like the others, this returns its own new blank bitmap.
    ''' </summary>
    Friend Shared Function xu() As System.Drawing.Bitmap
        Return Blank()
    End Function
End Class
End Namespace
