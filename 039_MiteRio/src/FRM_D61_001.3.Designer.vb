Partial Class FRM_D61_001
    Inherits FRM_COM01_001

End Class
