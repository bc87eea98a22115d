' Seven script resolvers are defined here, each exported to MEF as an IElementResolver. Each one
' lets a script call a single member on an object of one of the Excel types, where that object was
' produced by the previous step of an expression. Each resolver describes itself through its name,
' its subject and result type ids and its type id, and fills the inherited _actions list in
' InitializeMetadata with nested action objects. At run time, an action's CanHandle compares the
' type id of the previous accessor's result. Its Execute unwraps that result's object, parses the
' accessor's positional parameters, calls the member by late binding, wraps the return value in
' the declared result type and marks the accessor resolved. In every resolver, the parameter list
' built in InitializeMetadata must stay in the same order as the param1, param2 and later fields
' that Execute reads.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

'
'   AddSet
'
<Export(GetType(IElementResolver))> _
Public Class AddSetResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the resolver's single action and its two string parameters. The order of the Add
    ''' calls fixes their positions, so Name is read from param1 and Caption from param2 in Execute.
    ''' Reordering them here without also changing Execute would swap the arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_cubefields_addset(0)
        action.Add(New ElementResolverParameter("Name", StringType.Id, False))
        action.Add(New ElementResolverParameter("Caption", StringType.Id, False))
        ' The action reaches the resolver only through the inherited _actions list. Building the
        ' action without this call would leave the resolver with no action.
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' The name this resolver reports. It differs from Id below, which is lower case and carries
    ''' the excel. prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddSet"
        End Get
    End Property

    ''' <summary>
    ''' The subject type id must match the id that the action's constructor and CanHandle use, so
    ''' all three must change together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCubeFieldsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCubeFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read from the class without an instance. TypeId below returns this
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addset"
        End Get
    End Property

    ''' <summary>
    ''' The action that does the work for AddSetResolver. It pairs a cube-fields subject with a
    ''' single cube-field result.
    ''' </summary>
    Public Class action_cubefields_addset
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the member string, the attributes, the subject type id and the result type id
            ' to the base action. The last two repeat the outer resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("cubefields", attributes, ExcelCubeFieldsType.Id, ExcelCubeFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the accessor only when the value produced by the previous step carries the
            ' cube-fields type id. It reads accessor.prev.result directly, so it relies on a
            ' previous step with a result being present.
            If accessor.prev.result.TypeId = ExcelCubeFieldsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The underlying object is held as Object, so the member call below is bound at run
            ' time. A missing member, or an argument the object rejects, surfaces only when
            ' Execute runs.
            Dim obj As Object = accessor.prev.result.Obj
            ' Each script argument goes through ScriptUtils.ParseAccessorParam before use. param1
            ' corresponds to the first parameter registered in InitializeMetadata, which is Name.
            Dim name As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim caption As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            Dim tempResult As Object = obj.AddSet(name, caption)

            ' Wraps the returned object with the cube-field type id declared in ResultTypeIds. A
            ' following action inspects this id through prev.result.TypeId, as the CanHandle
            ' methods in this file do.
            accessor.result = ExcelCubeFieldType.Result(tempResult)
            ' The wrapped value is stored on the accessor and also returned, so it can be reached
            ' either way.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
'   AddShape
'
<Export(GetType(IElementResolver))> _
Public Class AddShapeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Five parameters in a fixed order: the shape type, then left, top, width and height as
    ''' doubles. Execute reads them back as param1 through param5 and passes them to AddShape in
    ''' that same order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_shapes_addshape(0)
        action.Add(New ElementResolverParameter("Type", OfficeMsoAutoShapeTypeType.Id, False))
        action.Add(New ElementResolverParameter("Left", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Top", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Width", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Height", DoubleType.Id, False))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddShape"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' AddShapeResolver, AddTextboxResolver and AddTextEffectResolver all take a shapes
            ' collection as their subject and give a single shape as their result.
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addshape"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addshape"
        End Get
    End Property

    Public Class action_shapes_addshape
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Like every action in this file, this one is constructed with the attributes value 0
            ' and passes it straight to the base class.
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a value tagged as a shapes collection is accepted. A single shape, tagged with
            ' ExcelShapeType.Id, is rejected.
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim left As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim top As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim width As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim height As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

            ' The argument order in this late-bound call must follow the member's own signature.
            ' The values are passed as they were parsed, with no conversion to the declared double
            ' type at this point.
            Dim tempResult As Object = obj.AddShape(type, left, top, width, height)

            ' The new shape is tagged with the single-shape type id, so further steps in the chain
            ' are matched against shape members, not shapes-collection members.
            accessor.result = ExcelShapeType.Result(tempResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
'   AddTextboxResolver
'
<Export(GetType(IElementResolver))> _
Public Class AddTextboxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same layout as AddShapeResolver, except that the first parameter is a text orientation
    ''' rather than a shape type. Left, top, width and height still arrive as param2 through param5.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_shapes_addtextbox(0)
        action.Add(New ElementResolverParameter("Orientation", OfficeMsoTextOrientationType.Id, False))
        action.Add(New ElementResolverParameter("Left", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Top", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Width", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Height", DoubleType.Id, False))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddTextbox"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Like every Id in this file, this is the lower-case Name with the excel. prefix.
            Return "excel.addtextbox"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addtextbox"
        End Get
    End Property

    Public Class action_shapes_addtextbox
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check is the same as in the AddShape action. Both actions accept the same
            ' subject type, and each is reached through its own resolver.
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim left As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim top As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim width As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim height As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

            ' Five arguments, in the order the parameters were registered. Changing the order of
            ' the Add calls in InitializeMetadata without changing this line would pass a
            ' coordinate where the orientation belongs.
            Dim tempResult As Object = obj.AddTextbox(orientation, left, top, width, height)

            accessor.result = ExcelShapeType.Result(tempResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
'   AddTextEffectResolver
'
<Export(GetType(IElementResolver))> _
Public Class AddTextEffectResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Eight parameters, the most in this file. They map to param1 through param8, so Left is
    ''' param7 and Top is param8. FontBold and FontItalic use the tri-state type rather than a
    ''' boolean.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_shapes_addtexteffect(0)
        action.Add(New ElementResolverParameter("PresetTextEffect", OfficeMsoPresetTextEffectType.Id, False))
        action.Add(New ElementResolverParameter("Text", StringType.Id, False))
        action.Add(New ElementResolverParameter("FontName", StringType.Id, False))
        action.Add(New ElementResolverParameter("FontSize", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("FontBold", OfficeMsoTriStateType.Id, False))
        action.Add(New ElementResolverParameter("FontItalic", OfficeMsoTriStateType.Id, False))
        action.Add(New ElementResolverParameter("Left", DoubleType.Id, False))
        action.Add(New ElementResolverParameter("Top", DoubleType.Id, False))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddTextEffect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addtexteffect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addtexteffect"
        End Get
    End Property

    Public Class action_shapes_addtexteffect
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result types as the AddShape and AddTextbox actions.
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Eight ParseAccessorParam calls, one per registered parameter. Adding a parameter in
            ' InitializeMetadata needs a matching read of the next param field here, and its value
            ' must be added to the call below.
            Dim presetTextEffect As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim text As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim fontName As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim fontSize As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim fontBold As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim fontItalic As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim left As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim top As Object = ScriptUtils.ParseAccessorParam(accessor.param8)

            ' The call passes the arguments positionally, in the order they were registered: the
            ' effect, the text, the font name, the size, bold, italic, then the position.
            Dim tempResult As Object = obj.AddTextEffect(presetTextEffect, text, fontName, fontSize, fontBold, fontItalic, left, top)

            accessor.result = ExcelShapeType.Result(tempResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
'   AddToFavorites
'
<Export(GetType(IElementResolver))> _
Public Class AddToFavoritesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers two actions, one per subject type, so the same member can be resolved on a
    ''' hyperlink and on a workbook. Neither action takes parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim hyperlinkAction As New action_hyperlink_addtofavorites(0)
        _actions.Add(hyperlinkAction)
        Dim workbookAction As New action_workbook_addtofavorites(0)
        _actions.Add(workbookAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddToFavorites"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Several subject types are given as one comma-separated string. For example, the
            ' hyperlink id and the workbook id joined give the hyperlink id, then a comma, then
            ' the workbook id, with no spaces.
            Return String.Join(",", ExcelHyperlinkType.Id,
                                    ExcelWorkbookType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' EmptyType, because both actions discard whatever the call returns.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addtofavorites"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addtofavorites"
        End Get
    End Property

    Public Class action_hyperlink_addtofavorites
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type id given here must equal the one checked in CanHandle.
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action accepts only hyperlink values. A workbook value is rejected here and is
            ' covered by the CanHandle of action_workbook_addtofavorites.
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Called as a statement, so any return value is discarded and the accessor gets an
            ' empty result instead.
            obj.AddToFavorites()

            ' An empty result still counts as resolved. Only its type id, EmptyType.Id, tells
            ' later steps that there is nothing to work on.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Identical to the hyperlink action, apart from the member string and the subject type id
    ''' passed to the base constructor and checked in CanHandle.
    ''' </summary>
    Public Class action_workbook_addtofavorites
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only workbook values. Together with the hyperlink action's check, this
            ' covers both ids listed in SubjectTypeIds.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            obj.AddToFavorites()

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
'   AddTop10
'
<Export(GetType(IElementResolver))> _
Public Class AddTop10Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' No parameters are registered, so Execute reads no param fields and the member is called with
    ''' no arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_formatconditions_addtop10(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddTop10"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFormatConditionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is the generic object type rather than a specific Excel type, so a
            ' following step sees only ObjectType.Id.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addtop10"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addtop10"
        End Get
    End Property

    Public Class action_formatconditions_addtop10
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a value tagged as a format-conditions collection.
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Written without parentheses. Under late binding, this reads the member with no
            ' arguments, and the outcome is whatever that member gives back.
            Dim tempResult As Object = obj.AddTop10

            ' Whatever the call returned is wrapped as a plain object. No check of its actual type
            ' is made here.
            accessor.result = ObjectType.Result(tempResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'
'   AddUniqueValues
'
<Export(GetType(IElementResolver))> _
Public Class AddUniqueValuesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Mirrors AddTop10Resolver: one parameterless action on a format-conditions collection that
    ''' returns a generic object.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_formatconditions_adduniquevalues(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddUniqueValues"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFormatConditionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.adduniquevalues"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "adduniquevalues"
        End Get
    End Property

    Public Class action_formatconditions_adduniquevalues
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same subject check as the AddTop10 action. The two actions are told apart only
            ' through their separate resolvers.
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Late-bound and parameterless, exactly like the AddTop10 call. Any failure in the
            ' member surfaces here at run time.
            Dim tempResult As Object = obj.AddUniqueValues

            ' Like AddTop10, the result is tagged with ObjectType.Id, which is also what
            ' ResultTypeIds and the base constructor declare.
            accessor.result = ObjectType.Result(tempResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
