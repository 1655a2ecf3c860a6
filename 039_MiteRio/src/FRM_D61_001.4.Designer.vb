Partial Class FRM_D61_001
    Inherits MiteRio.FRM_COM01_001

End Class
