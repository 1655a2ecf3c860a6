Imports GrapeCity.Win.Editors

Partial Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

End Class
