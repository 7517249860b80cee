Namespace WelsaNix
    Partial Public Class frmPassFailSetup
#Region "Windows Form Designer generated code "
        Private WithEvents frmThis As Microsoft.Vbe.Interop.Forms.UserForm
        Private WithEvents cmdOK As Microsoft.Vbe.Interop.Forms.CommandButton
        Private WithEvents cmdCancel As Microsoft.Vbe.Interop.Forms.CommandButton
        Private WithEvents cmdSpectralAttenuation As Microsoft.Vbe.Interop.Forms.CommandButton
        Private WithEvents optStandard1 As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optCustom1 As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optSimpleLimit1 As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optStandard2 As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optSimpleLimit2 As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents optCustom2 As Microsoft.Vbe.Interop.Forms.OptionButton
        Private WithEvents txtLimitValue2 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtDevices As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtConnectors As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtSplices As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtLength As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtFibreAttenuation1 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtSpliceLoss1 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtConnectorLoss1 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtCouplerRatio1 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtUncertainty1 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtFibreAttenuation2 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtSpliceLoss2 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtConnectorLoss2 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtCouplerRatio2 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtUncertainty2 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtLimitValue1 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtORLLoss2 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents txtORLLoss1 As Microsoft.Vbe.Interop.Forms.TextBox
        Private WithEvents mpgOptions As Microsoft.Vbe.Interop.Forms.MultiPage
        Private Frame6 As Microsoft.Vbe.Interop.Forms.Frame
        Private Frame5 As Microsoft.Vbe.Interop.Forms.Frame
        Private Frame7 As Microsoft.Vbe.Interop.Forms.Frame
        Private Frame8 As Microsoft.Vbe.Interop.Forms.Frame
        Private Frame9 As Microsoft.Vbe.Interop.Forms.Frame
        Private lblPassFailUnit2 As Microsoft.Vbe.Interop.Forms.Label
        Private Label28 As Microsoft.Vbe.Interop.Forms.Label
        Private Label29 As Microsoft.Vbe.Interop.Forms.Label
        Private Label30 As Microsoft.Vbe.Interop.Forms.Label
        Private Label31 As Microsoft.Vbe.Interop.Forms.Label
        Private lblAttenuation1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblDeviceLossUnit1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblSpliceLoss1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblConnectorLoss1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblDeviceLoss1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblUncertainty1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblAttenuationUnit1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblSpliceLossUnit1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblConnectorLossUnit1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblUncertaintyUnit1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblPassFailUnit1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblAttenuation2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblDeviceLossUnit2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblSpliceLoss2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblConnectorLoss2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblDeviceLoss2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblUncertainty2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblAttenuationUnit2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblSpliceLossUnit2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblConnectorLossUnit2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblUncertaintyUnit2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblPassFail2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblPassFail1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblTypicalValues1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblTypicalValues2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblOrlLoss2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblORLLimit2 As Microsoft.Vbe.Interop.Forms.Label
        Private lblORLLoss1 As Microsoft.Vbe.Interop.Forms.Label
        Private lblORLLimit1 As Microsoft.Vbe.Interop.Forms.Label
#End Region

    End Class
End Namespace
