' The per-release wrappers that 001 and 027 name (AutoCAD 2006, 2008, 2009, 2010, 2012) are the
' 2011 wrapper under their release's namespace and class name.

Namespace Global.rcAcad2006
    Public Class clsACAD2006
        Inherits rcAcad2011.clsACAD2011
    End Class
End Namespace

Namespace Global.rcAcad2008
    Public Class clsACAD2008
        Inherits rcAcad2011.clsACAD2011
    End Class
End Namespace

Namespace Global.rcAcad2009
    Public Class clsACAD2009
        Inherits rcAcad2011.clsACAD2011
    End Class
End Namespace

Namespace Global.rcAcad2010
    Public Class clsACAD2010
        Inherits rcAcad2011.clsACAD2011
    End Class
End Namespace

Namespace Global.rcAcad2012
    Public Class clsACAD2012
        Inherits rcAcad2011.clsACAD2011
    End Class
End Namespace
