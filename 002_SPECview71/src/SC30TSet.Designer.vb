Option Strict On
Option Explicit On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.9.0.0")> _
Partial Friend NotInheritable Class SC30TSet
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As SC30TSet = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New SC30TSet), SC30TSet)

    Public Shared ReadOnly Property [Default]() As SC30TSet
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("A_pixelinterpolated.txt")> _
    Public Property AMatrixName() As String
        Get
            Return CType(Me("AMatrixName"), String)
        End Get
        Set(ByVal value As String)
            Me("AMatrixName") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("t")> _
    Public Property AMatrixDelimiter() As Char
        Get
            Return CType(Me("AMatrixDelimiter"), Char)
        End Get
        Set(ByVal value As Char)
            Me("AMatrixDelimiter") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property AMatrix_doNorm() As Boolean
        Get
            Return CType(Me("AMatrix_doNorm"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("AMatrix_doNorm") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property AMatrix_Electr() As String
        Get
            Return CType(Me("AMatrix_Electr"), String)
        End Get
        Set(ByVal value As String)
            Me("AMatrix_Electr") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("2")> _
    Public Property AIMatrixStart() As Integer
        Get
            Return CType(Me("AIMatrixStart"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("AIMatrixStart") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("211")> _
    Public Property AIMatrixEnd() As Integer
        Get
            Return CType(Me("AIMatrixEnd"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("AIMatrixEnd") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("322.954")> _
    Public Property AMatrixP0() As Double
        Get
            Return CType(Me("AMatrixP0"), Double)
        End Get
        Set(ByVal value As Double)
            Me("AMatrixP0") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("3.5581")> _
    Public Property AMatrixP1() As Double
        Get
            Return CType(Me("AMatrixP1"), Double)
        End Get
        Set(ByVal value As Double)
            Me("AMatrixP1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("-9.6E-05")> _
    Public Property AMatrixP2() As Double
        Get
            Return CType(Me("AMatrixP2"), Double)
        End Get
        Set(ByVal value As Double)
            Me("AMatrixP2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property AMatrixP3() As Double
        Get
            Return CType(Me("AMatrixP3"), Double)
        End Get
        Set(ByVal value As Double)
            Me("AMatrixP3") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property XFitP0X() As Double
        Get
            Return CType(Me("XFitP0X"), Double)
        End Get
        Set(ByVal value As Double)
            Me("XFitP0X") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property XFitP1X() As Double
        Get
            Return CType(Me("XFitP1X"), Double)
        End Get
        Set(ByVal value As Double)
            Me("XFitP1X") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property XFitP2X() As Double
        Get
            Return CType(Me("XFitP2X"), Double)
        End Get
        Set(ByVal value As Double)
            Me("XFitP2X") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0.85")> _
    Public Property Alpha2() As Decimal
        Get
            Return CType(Me("Alpha2"), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me("Alpha2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0.1")> _
    Public Property minAlpha2() As Decimal
        Get
            Return CType(Me("minAlpha2"), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me("minAlpha2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("2")> _
    Public Property maxAlpha2() As Decimal
        Get
            Return CType(Me("maxAlpha2"), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me("maxAlpha2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0.1")> _
    Public Property stepsize() As Decimal
        Get
            Return CType(Me("stepsize"), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me("stepsize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("374.85")> _
    Public Property AMatrixStartWave() As Decimal
        Get
            Return CType(Me("AMatrixStartWave"), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me("AMatrixStartWave") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("740.73")> _
    Public Property AMatrixEndWave() As Decimal
        Get
            Return CType(Me("AMatrixEndWave"), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me("AMatrixEndWave") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property DoFactorize() As Boolean
        Get
            Return CType(Me("DoFactorize"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("DoFactorize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property SaveBeforeSC30T() As Boolean
        Get
            Return CType(Me("SaveBeforeSC30T"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("SaveBeforeSC30T") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property SafeAfterSC30T() As Boolean
        Get
            Return CType(Me("SafeAfterSC30T"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("SafeAfterSC30T") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property SC30TSwitchOn1() As Boolean
        Get
            Return CType(Me("SC30TSwitchOn1"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("SC30TSwitchOn1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property AutoAMat_Select() As Boolean
        Get
            Return CType(Me("AutoAMat_Select"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("AutoAMat_Select") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property CleanMinSample() As Boolean
        Get
            Return CType(Me("CleanMinSample"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("CleanMinSample") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property MaxSampleTransm() As Boolean
        Get
            Return CType(Me("MaxSampleTransm"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("MaxSampleTransm") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0.01")> _
    Public Property MinSampleTransm_val() As Decimal
        Get
            Return CType(Me("MinSampleTransm_val"), Decimal)
        End Get
        Set(ByVal value As Decimal)
            Me("MinSampleTransm_val") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property ExcludeNegRef() As Boolean
        Get
            Return CType(Me("ExcludeNegRef"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("ExcludeNegRef") = value
        End Set
    End Property
End Class
