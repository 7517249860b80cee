Namespace WelsaNix
    Partial Public Class frmPassFailSetup
#Region "Windows Form Designer generated code "
        Private WithEvents frmThis As Interop.MSForms.UserForm
        Private WithEvents cmdOK As Interop.MSForms.CommandButton
        Private WithEvents cmdCancel As Interop.MSForms.CommandButton
        Private WithEvents cmdSpectralAttenuation As Interop.MSForms.CommandButton
        Private WithEvents optStandard1 As Interop.MSForms.OptionButton
        Private WithEvents optCustom1 As Interop.MSForms.OptionButton
        Private WithEvents optSimpleLimit1 As Interop.MSForms.OptionButton
        Private WithEvents optStandard2 As Interop.MSForms.OptionButton
        Private WithEvents optSimpleLimit2 As Interop.MSForms.OptionButton
        Private WithEvents optCustom2 As Interop.MSForms.OptionButton
        Private WithEvents txtLimitValue2 As Interop.MSForms.TextBox
        Private WithEvents txtDevices As Interop.MSForms.TextBox
        Private WithEvents txtConnectors As Interop.MSForms.TextBox
        Private WithEvents txtSplices As Interop.MSForms.TextBox
        Private WithEvents txtLength As Interop.MSForms.TextBox
        Private WithEvents txtFibreAttenuation1 As Interop.MSForms.TextBox
        Private WithEvents txtSpliceLoss1 As Interop.MSForms.TextBox
        Private WithEvents txtConnectorLoss1 As Interop.MSForms.TextBox
        Private WithEvents txtCouplerRatio1 As Interop.MSForms.TextBox
        Private WithEvents txtUncertainty1 As Interop.MSForms.TextBox
        Private WithEvents txtFibreAttenuation2 As Interop.MSForms.TextBox
        Private WithEvents txtSpliceLoss2 As Interop.MSForms.TextBox
        Private WithEvents txtConnectorLoss2 As Interop.MSForms.TextBox
        Private WithEvents txtCouplerRatio2 As Interop.MSForms.TextBox
        Private WithEvents txtUncertainty2 As Interop.MSForms.TextBox
        Private WithEvents txtLimitValue1 As Interop.MSForms.TextBox
        Private WithEvents txtORLLoss2 As Interop.MSForms.TextBox
        Private WithEvents txtORLLoss1 As Interop.MSForms.TextBox
        Private WithEvents mpgOptions As Interop.MSForms.MultiPage
        Private Frame6 As Interop.MSForms.Frame
        Private Frame5 As Interop.MSForms.Frame
        Private Frame7 As Interop.MSForms.Frame
        Private Frame8 As Interop.MSForms.Frame
        Private Frame9 As Interop.MSForms.Frame
        Private lblPassFailUnit2 As Interop.MSForms.Label
        Private Label28 As Interop.MSForms.Label
        Private Label29 As Interop.MSForms.Label
        Private Label30 As Interop.MSForms.Label
        Private Label31 As Interop.MSForms.Label
        Private lblAttenuation1 As Interop.MSForms.Label
        Private lblDeviceLossUnit1 As Interop.MSForms.Label
        Private lblSpliceLoss1 As Interop.MSForms.Label
        Private lblConnectorLoss1 As Interop.MSForms.Label
        Private lblDeviceLoss1 As Interop.MSForms.Label
        Private lblUncertainty1 As Interop.MSForms.Label
        Private lblAttenuationUnit1 As Interop.MSForms.Label
        Private lblSpliceLossUnit1 As Interop.MSForms.Label
        Private lblConnectorLossUnit1 As Interop.MSForms.Label
        Private lblUncertaintyUnit1 As Interop.MSForms.Label
        Private lblPassFailUnit1 As Interop.MSForms.Label
        Private lblAttenuation2 As Interop.MSForms.Label
        Private lblDeviceLossUnit2 As Interop.MSForms.Label
        Private lblSpliceLoss2 As Interop.MSForms.Label
        Private lblConnectorLoss2 As Interop.MSForms.Label
        Private lblDeviceLoss2 As Interop.MSForms.Label
        Private lblUncertainty2 As Interop.MSForms.Label
        Private lblAttenuationUnit2 As Interop.MSForms.Label
        Private lblSpliceLossUnit2 As Interop.MSForms.Label
        Private lblConnectorLossUnit2 As Interop.MSForms.Label
        Private lblUncertaintyUnit2 As Interop.MSForms.Label
        Private lblPassFail2 As Interop.MSForms.Label
        Private lblPassFail1 As Interop.MSForms.Label
        Private lblTypicalValues1 As Interop.MSForms.Label
        Private lblTypicalValues2 As Interop.MSForms.Label
        Private lblOrlLoss2 As Interop.MSForms.Label
        Private lblORLLimit2 As Interop.MSForms.Label
        Private lblORLLoss1 As Interop.MSForms.Label
        Private lblORLLimit1 As Interop.MSForms.Label
#End Region

    End Class
End Namespace
