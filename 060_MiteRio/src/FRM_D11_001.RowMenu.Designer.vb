Partial Class FRM_D11_001
    Inherits FRM_COM01_001

    '右クリックメニュー


End Class
