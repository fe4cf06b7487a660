Option Strict On
Option Explicit On

Namespace My.Resources

    ' The program's images. The art is missing: each one is a blank placeholder of the
    ' button's size.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private Function blank() As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(24, 24)
        End Function

        Friend ReadOnly Property document_edit() As Global.System.Drawing.Bitmap
            Get
                Return blank()
            End Get
        End Property

        Friend ReadOnly Property document_forbidden1() As Global.System.Drawing.Bitmap
            Get
                Return blank()
            End Get
        End Property

        Friend ReadOnly Property delete2() As Global.System.Drawing.Bitmap
            Get
                Return blank()
            End Get
        End Property

        Friend ReadOnly Property disk_blue() As Global.System.Drawing.Bitmap
            Get
                Return blank()
            End Get
        End Property
    End Module
End Namespace
