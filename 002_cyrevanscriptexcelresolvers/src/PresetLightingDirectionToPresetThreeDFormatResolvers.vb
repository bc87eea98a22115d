' Maps nine member names onto properties and one method of 3-D, text-effect and fill format
' objects, one resolver class per member, each exported under the IElementResolver contract so a
' MEF composition container can discover it. Each resolver's InitializeMetadata registers one
' nested action. That action's CanHandle accepts a step only when the previous step's result
' carries the resolver's subject type id, and its Execute then works on that previous result's
' Obj. Reads wrap the raw value with the matching Office type's Result helper, and writes hand
' back the previous result unchanged. PresetTexture and PresetThreeDFormat read in every case, and
' PresetTextured calls a method with one parameter and yields EmptyType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

'https://msdn.microsoft.com/en-us/library/office/ff197191.aspx
<Export(GetType(IElementResolver))>
Public Class PresetLightingDirectionResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' The constructor takes no arguments, so the composition container can create the resolver
    ''' without an importing constructor; the actions are built in InitializeMetadata, not here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Builds the only action this resolver owns and adds it to _actions, so _actions gains exactly
    ''' one entry here; the zero passed in is the ResolverActionAttributes value handed on to the
    ''' action's base constructor.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_threedformat_presetlightingdirection_get_set As New action_threedformat_presetlightingdirection(0)
        _actions.Add(a_threedformat_presetlightingdirection_get_set)
    End Sub
    ''' <summary>
    ''' Name returns the mixed-case member name, while Id returns a separate lower-case string with
    ''' the "excel." prefix; the two are unrelated literals, so changing one does not change the
    ''' other.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetLightingDirection"
        End Get
    End Property
    ''' <summary>
    ''' SubjectTypeIds and ResultTypeIds each return a single type id, and the same pair is passed
    ''' again to the nested action's base constructor; keep both places in step when either type
    ''' changes.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPresetLightingDirectionType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId below returns this same value, so
    ''' instance and shared lookups always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presetlightingdirection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' The image key equals Id with its prefix removed; for example "excel.presetlightingdirection"
    ''' minus "excel." gives "presetlightingdirection".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presetlightingdirection"
        End Get
    End Property
    ''' <summary>
    ''' A single action carries both the read and the write of PresetLightingDirection, and Execute
    ''' picks between them with accessor.isSettingValue.
    ''' </summary>
    Public Class action_threedformat_presetlightingdirection
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the "threedformat" string, the attributes and the subject/result type pair;
            ' the pair matches the enclosing resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoPresetLightingDirectionType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only when the previous step produced a 3-D format: a previous result whose
        ''' TypeId is ExcelThreeDFormatType.Id gives True, one carrying ExcelFillFormatType.Id gives
        ''' False. accessor.prev and its result are dereferenced without a check, so both must be
        ''' set before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Both branches act on accessor.prev.result.Obj, the object CanHandle matched by type id,
        ''' and both set accessor.resolved to True before returning accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value passes through ScriptUtils.UndoubleQuotes and is then
                ' assigned as is; no range check happens here, so accepting or rejecting the value
                ' is left to the format object.
                Dim idx = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.PresetLightingDirection = idx
                ' Storing the previous result instead of a new value means any later step that
                ' reads this accessor's result still sees the 3-D format object and its type id,
                ' not a lighting-direction value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.PresetLightingDirection
                ' The raw property value is wrapped by
                ' OfficeMsoPresetLightingDirectionType.Result, the same type whose Id the resolver
                ' reports as ResultTypeIds.
                accessor.result = OfficeMsoPresetLightingDirectionType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
'https://msdn.microsoft.com/library/office/ff861411.aspx
<Export(GetType(IElementResolver))>
Public Class PresetLightingResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' As in the other resolvers, one action is created with a zero attributes value and is the
    ''' only entry added to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_threedformat_presetlightingdirection_get_set As New action_threedformat_presetlighting(0)
        _actions.Add(a_threedformat_presetlightingdirection_get_set)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetLighting"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' The result type here is OfficeMsoLightRigTypeType; the same id appears in the action's base
    ''' constructor and in the Result call of the read branch.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoLightRigTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presetlighting"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presetlighting"
        End Get
    End Property
    Public Class action_threedformat_presetlighting
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoLightRigTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same split as the direction action: a set writes PresetLighting and passes the previous
        ''' result on, while a get wraps PresetLighting with OfficeMsoLightRigTypeType.Result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim idx = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.PresetLighting = idx
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.PresetLighting
                accessor.result = OfficeMsoLightRigTypeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
'https://msdn.microsoft.com/library/office/ff839376.aspx
<Export(GetType(IElementResolver))>
Public Class PresetLightingSoftnessResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim a_threedformat_presetlightingsoftness_get_set As New action_threedformat_presetlightingsoftness(0)
        _actions.Add(a_threedformat_presetlightingsoftness_get_set)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetLightingSoftness"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' Results of a read are typed as OfficeMsoPresetLightingSoftnessType, the same id the action
    ''' passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPresetLightingSoftnessType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presetlightingsoftness"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presetlightingsoftness"
        End Get
    End Property
    Public Class action_threedformat_presetlightingsoftness
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoPresetLightingSoftnessType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' A set assigns the value after ScriptUtils.UndoubleQuotes and keeps the 3-D format as the
        ''' result; a get wraps PresetLightingSoftness with
        ''' OfficeMsoPresetLightingSoftnessType.Result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim idx = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.PresetLightingSoftness = idx
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.PresetLightingSoftness
                accessor.result = OfficeMsoPresetLightingSoftnessType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
'https://msdn.microsoft.com/library/office/ff838684.aspx
<Export(GetType(IElementResolver))>
Public Class PresetMaterialResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim a_threedformat_presetmaterial_get_set As New action_threedformat_presetmaterial(0)
        _actions.Add(a_threedformat_presetmaterial_get_set)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetMaterial"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' Results of a read are typed as OfficeMsoPresetMaterialType; the subject stays the 3-D format
    ''' type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPresetMaterialType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presetmaterial"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presetmaterial"
        End Get
    End Property
    Public Class action_threedformat_presetmaterial
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoPresetMaterialType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Write and read follow the same pattern as the lighting actions, applied to
        ''' PresetMaterial; in both branches resolved is set to True.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim idx = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.PresetMaterial = idx
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.PresetMaterial
                accessor.result = OfficeMsoPresetMaterialType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
'https://msdn.microsoft.com/en-us/library/office/ff860168.aspx
<Export(GetType(IElementResolver))>
Public Class PresetShapeResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim a_texteffectformat_presetshape_get_set As New action_texteffectformat_presetshape(0)
        _actions.Add(a_texteffectformat_presetshape_get_set)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetShape"
        End Get
    End Property
    ''' <summary>
    ''' The subject switches to ExcelTextEffectFormatType, so this resolver answers only after a
    ''' step that produced a text-effect format, never after a 3-D format.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presetshape"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presetshape"
        End Get
    End Property
    Public Class action_texteffectformat_presetshape
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, OfficeMsoPresetTextEffectShapeType.Id)
        End Sub
        ''' <summary>
        ''' For example, a previous result with TypeId ExcelTextEffectFormatType.Id gives True,
        ''' while one with ExcelThreeDFormatType.Id gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' A set writes PresetShape and hands the text-effect format back as the result; a get
        ''' wraps PresetShape with OfficeMsoPresetTextEffectShapeType.Result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim idx = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.PresetShape = idx
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.PresetShape
                accessor.result = OfficeMsoPresetTextEffectShapeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
'https://msdn.microsoft.com/library/office/ff197191.aspx
<Export(GetType(IElementResolver))>
Public Class PresetTextEffectResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim a_texteffectformat_presettexteffect_get_set As New action_texteffectformat_presettexteffect(0)
        _actions.Add(a_texteffectformat_presettexteffect_get_set)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetTextEffect"
        End Get
    End Property
    ''' <summary>
    ''' Also bound to the text-effect format subject; a read yields an OfficeMsoPresetTextEffectType
    ''' result.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presettexteffect"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presettexteffect"
        End Get
    End Property
    Public Class action_texteffectformat_presettexteffect
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, OfficeMsoPresetTextEffectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same get/set split as PresetShape, applied to PresetTextEffect; a set leaves the step's
        ''' result as the text-effect format itself.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim idx = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.PresetTextEffect = idx
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.PresetTextEffect
                accessor.result = OfficeMsoPresetTextEffectType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
'https://msdn.microsoft.com/en-us/library/office/ff841087.aspx
<Export(GetType(IElementResolver))>
Public Class PresetTexturedResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Unlike the other resolvers, the action receives a parameter before it is added to _actions,
    ''' so it is registered already carrying its one ElementResolverParameter.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_threedformat_presettexture_get_set As New action_fillformat_presettextured(0)
        ' Declares a parameter named "PresetTexture" whose type id is
        ' OfficeMsoPresetTextureType.Id; the third constructor argument is False.
        Dim p_presettexture As New ElementResolverParameter("PresetTexture", OfficeMsoPresetTextureType.Id, False)
        a_threedformat_presettexture_get_set.Add(p_presettexture)
        _actions.Add(a_threedformat_presettexture_get_set)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetTextured"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' The result type is EmptyType, because this member is a method call that yields no value to
    ''' pass to later steps.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presettextured"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presettextured"
        End Get
    End Property
    ''' <summary>
    ''' Handles fill formats only and has no separate set branch: Execute does the same work whether
    ''' or not accessor.isSettingValue is set.
    ''' </summary>
    Public Class action_fillformat_presettextured
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The argument comes from accessor.param1 through ScriptUtils.ParseAccessorParam and
            ' is passed straight to the method, with no check here on its value.
            Dim idx = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Called for its effect on the fill format; nothing is read back from the call.
            obj.PresetTextured(idx)
            ' The step's result becomes EmptyType.Result, so unlike the property setters the fill
            ' format is not passed on as this step's result.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'MsoPresetTexture
'    https://msdn.microsoft.com/library/office/ff841219.aspx
<Export(GetType(IElementResolver))>
Public Class PresetTextureResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim a_fillformat_presettexture_get_set As New action_fillformat_presettexture(0)
        _actions.Add(a_fillformat_presettexture_get_set)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetTexture"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' Results of a read are typed as OfficeMsoPresetTextureType, the same id used for the
    ''' parameter of PresetTextured.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presettexture"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presettexture"
        End Get
    End Property
    Public Class action_fillformat_presettexture
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, OfficeMsoPresetTextureType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' There is no isSettingValue branch: every call reads PresetTexture and wraps it with
        ''' OfficeMsoPresetTextureType.Result, even when the accessor is setting a value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.PresetTexture
            accessor.result = OfficeMsoPresetTextureType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
'https://msdn.microsoft.com/library/office/ff197191.aspx
'MsoPresetThreeDFormat 
<Export(GetType(IElementResolver))>
Public Class PresetThreeDFormatResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim a_threedformat_presetthreedformat_get_set As New action_threedformat_presetthreedformat(0)
        _actions.Add(a_threedformat_presetthreedformat_get_set)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresetThreeDFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Results of a read are typed as OfficeMsoPresetThreeDFormatType; the subject is the
            ' 3-D format type, as for the lighting and material resolvers.
            Return OfficeMsoPresetThreeDFormatType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presetthreedformat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presetthreedformat"
        End Get
    End Property
    Public Class action_threedformat_presetthreedformat
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoPresetThreeDFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Like PresetTexture, Execute only reads: it wraps PresetThreeDFormat with
        ''' OfficeMsoPresetThreeDFormatType.Result and sets resolved to True whether or not a value
        ''' is being set.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.PresetThreeDFormat
            accessor.result = OfficeMsoPresetThreeDFormatType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
