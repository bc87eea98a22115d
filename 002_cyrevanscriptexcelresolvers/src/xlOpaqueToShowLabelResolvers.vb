Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "XLOPAQUE RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlOpaqueResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list during the base class's metadata setup. Without the Add
    ''' call this resolver would expose no action to match or run.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The single action is flagged as a Function through ResolverActionAttributes. It is the
        ' only entry this resolver contributes to _actions.
        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    ''' <summary>
    ''' Name keeps the mixed-case spelling "xlOpaque". Id below uses an all-lowercase dotted form,
    ''' so the two strings are not interchangeable as lookup keys.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlOpaque"
        End Get
    End Property

    ''' <summary>
    ''' Declares integer results. This must stay in step with the IntegerType.Id handed to the
    ''' action constructor and with the IntegerType.Result value built in Execute, or the declared
    ''' and produced types would disagree.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Limits the resolver to subjects of the Excel constants type. The nested action receives the
    ''' same ExcelConstantsType.Id as its subject type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Being Shared, the id can be read without an instance. TypeId returns this same value, so the
    ''' static and instance views of the id cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.constants.xlopaque"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns the same "constant" image key, so they share one image.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the fixed action name "noparam", the caller's attributes, and the subject and
            ' result type ids to ElementResolverAction. The two ids repeat the outer class's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when accessor.Has0Params is True, so a use with any argument is declined by
        ''' this action. The resolver, scope and context parameters are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Builds the result without reading resolver, scope or context. It stores an IntegerType
        ''' result on the accessor, marks the accessor resolved and returns the same object, so
        ''' callers can take the value from either the return or the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value bound to xlOpaque is 3. xlOutside, xlPartial and xlScale also yield 3, so
            ' the integer alone does not tell which name produced it.
            accessor.result = IntegerType.Result(3)
            ' Sets the resolved flag alongside result. Without this line the accessor would hold a
            ' value while its resolved flag stayed whatever it was before.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLOPEN RESOLVER"

''' <summary>
''' Like every resolver in this file, this class is exported under IElementResolver, which is how a
''' MEF container discovers it. A new constant follows the same pattern with its own attribute.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlOpenResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The action_noparam named here is the class nested inside xlOpenResolver, not the identically
    ''' named class in xlOpaqueResolver, because a nested type name resolves within its enclosing
    ''' class first.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlOpen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Each id in this file is "excel.constants." followed by the lowercased Name. Here
            ' "xlOpen" becomes "xlopen".
            Return "excel.constants.xlopen"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The gate is the same as for every constant here. A call written with no arguments
        ''' passes, and one carrying an argument is turned away.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlOpen resolves to 2. xlPartialScript, xlPercent, xlPlusValues and xlSemiautomatic
            ' resolve to 2 as well.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLOUTSIDE RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlOutsideResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds one Function action and nothing else, so the zero-argument form is the only use this
    ''' resolver supports.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlOutside"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Follows the lowercase rule: "xlOutside" gives "excel.constants.xloutside".
            Return "excel.constants.xloutside"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Trace: xlOutside used with no arguments makes Has0Params True, so this returns True and
        ''' Execute can run. With one argument Has0Params is False and the action declines.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Continuing that trace, accessor.result becomes IntegerType.Result(3), resolved
            ' becomes True, and the same result object is returned.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLPARTIAL RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlPartialResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registration mirrors the other resolvers: one nested action built with the Function
    ''' attribute and appended to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPartial"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type id must match the IntegerType.Id passed to the action on the
            ' constructor line below.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.constants.xlpartial"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the zero-parameter case is handled. The other inputs are passed in but ignored.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlPartial yields 3, the same integer as xlOpaque, xlOutside and xlScale.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLPARTIALSCRIPT RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlPartialScriptResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each call creates a new action_noparam with the Function attribute and adds it to the
    ''' inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPartialScript"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id "excel.constants.xlpartialscript" is distinct from
            ' "excel.constants.xlpartial". They are separate resolvers even though one name is a
            ' prefix of the other.
            Return "excel.constants.xlpartialscript"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when Has0Params holds. The explicit If with two Returns is equivalent
        ''' to returning the flag directly.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlPartialScript yields 2. The result is written to the accessor before resolved is
            ' set, and both happen before the return.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLPERCENT RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlPercentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The single action is registered here. The Id and Name properties below identify which
    ''' constant it serves.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPercent"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased dotted id derived from "xlPercent".
            Return "excel.constants.xlpercent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any form with parameters. Execute therefore only ever runs for the bare name
        ''' when callers consult this check first.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlPercent yields 2. The value is fixed in code and does not depend on the accessor's
            ' contents.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLPLUS RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlPlusResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one Function action for the zero-argument form of xlPlus.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPlus"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id "excel.constants.xlplus" is separate from "excel.constants.xlplusvalues". Lookups
            ' must use the exact string.
            Return "excel.constants.xlplus"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter test as the other actions. No other property of the accessor is
        ''' read.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlPlus yields 9. No other resolver in this file uses 9.
            accessor.result = IntegerType.Result(9)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLPLUSVALUES RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlPlusValuesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Function action is added. It is the only path by which this resolver produces a value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPlusValues"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase form of "xlPlusValues" under the shared "excel.constants." prefix.
            Return "excel.constants.xlplusvalues"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params decides everything here. A False value makes the action decline regardless of
        ''' scope or context.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlPlusValues yields 2. It shares that integer with xlOpen and others, unlike xlPlus,
            ' whose value is 9.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLREFERENCE RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlReferenceResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the zero-argument Function action. The nested class name is reused in every resolver,
    ''' but each outer class refers only to its own.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlReference"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id for xlReference, built by the same lowercase-and-prefix rule.
            Return "excel.constants.xlreference"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the no-argument form, matching the "noparam" name given to the base
        ''' constructor.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlReference yields 4, the same integer as xlShowLabel.
            accessor.result = IntegerType.Result(4)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLRIGHT RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlRightResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action is registered with the Function attribute, as in every other resolver in this
    ''' file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is "excel.constants.xlright", the lowercase of "xlRight".
            Return "excel.constants.xlright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The zero-parameter check is identical to the other actions, so this resolver has no form
        ''' that takes arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlRight yields -4152. Negative values go through IntegerType.Result unchanged, and
            ' nothing in this code restricts the range of the integer.
            accessor.result = IntegerType.Result(-4152)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLRTL RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlRTLResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the single Function action for xlRTL.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRTL"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "xlRTL" lowercases entirely to "xlrtl", so the id loses the capitals that Name
            ' keeps.
            Return "excel.constants.xlrtl"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines when Has0Params is False. The scope and context that other resolvers might use
        ''' are ignored.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlRTL yields -5004. Like xlRight it is negative, and it is stored as is on the
            ' accessor.
            accessor.result = IntegerType.Result(-5004)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLSCALE RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlScaleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Function action for the bare xlScale name is added to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlScale"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase dotted id for xlScale.
            Return "excel.constants.xlscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the no-argument form. Any argument count above zero means this action does
        ''' not handle the access.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlScale yields 3, the same integer as xlOpaque, xlOutside and xlPartial.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLSEMIAUTOMATIC RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlSemiautomaticResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the zero-argument Function action for xlSemiautomatic.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSemiautomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id "excel.constants.xlsemiautomatic", lowercase of the Name.
            Return "excel.constants.xlsemiautomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same Has0Params gate as every action here. Nothing else about the accessor influences
        ''' the decision.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlSemiautomatic yields 2. The result object is created by IntegerType.Result, and
            ' its reference is both stored on the accessor and returned.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLSEMIGRAY75 RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlSemiGray75Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the single Function action. Digits in the name do not affect registration.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSemiGray75"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercasing keeps the digits, so "xlSemiGray75" becomes
            ' "excel.constants.xlsemigray75".
            Return "excel.constants.xlsemigray75"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Handles only the form with zero parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlSemiGray75 yields 10, an integer no other resolver in this file uses.
            accessor.result = IntegerType.Result(10)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLSHORT RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlShortResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Function action for xlShort is appended to the inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlShort"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase dotted id derived from "xlShort".
            Return "excel.constants.xlshort"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the bare name only. An argument makes Has0Params False, and this returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlShort yields 1, the smallest positive value among these resolvers.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLSHOWLABELANDPERCENT RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlShowLabelAndPercentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the zero-argument Function action for xlShowLabelAndPercent.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlShowLabelAndPercent"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id "excel.constants.xlshowlabelandpercent". It differs from the xlShowLabel id,
            ' which is a prefix of it, so the two must not be confused.
            Return "excel.constants.xlshowlabelandpercent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params alone decides whether this action applies.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlShowLabelAndPercent yields 5, which is unique within this file.
            accessor.result = IntegerType.Result(5)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "XLSHOWLABEL RESOLVER"

<Export(GetType(IElementResolver))>
Public Class xlShowLabelResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the single Function action, following the same setup as the other resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As New action_noparam(ResolverActionAttributes.Function)
        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlShowLabel"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased dotted id for xlShowLabel.
            Return "excel.constants.xlshowlabel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ' ACTIONS

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter gate. A use with arguments is declined here, as it is by every other
        ''' action in this file.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' xlShowLabel yields 4, matching xlReference, so the value alone does not identify the
            ' name.
            accessor.result = IntegerType.Result(4)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region
