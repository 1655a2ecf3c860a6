Partial Class LendingInquiryForm
    Inherits MiteRio.FRM_COM01_001

End Class
