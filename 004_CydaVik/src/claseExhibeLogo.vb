''' <summary>
''' The logo for the forms under its other name: the forms that use claseExhibeLogo put
''' clase_imgLogo in the same PicLogo box that the other forms fill from claseLogoSierra, and both
''' load it with clase_ExhibeLogo. It is the same logo, so this class is claseLogoSierra (the
''' fuller one: logo, icon, menu logo) with clase_imgLogo naming its logo.
''' </summary>
Public Class claseExhibeLogo
    Inherits claseLogoSierra

    Public ReadOnly Property clase_imgLogo() As Image
        Get
            Return clase_picLogo1c
        End Get
    End Property
End Class
