' Defines sixteen script resolvers. Each one exposes a single named integer constant, with
' OfficeMsoAutoShapeTypeType as its subject type and IntegerType as its result type. Every class
' is exported through MEF as an IElementResolver and registers one nested action_noparam in
' InitializeMetadata. Each class identifies itself by a mixed-case Name and a lowercase dotted Id,
' and TypeId echoes that Id. When a call is evaluated, the action's CanHandle accepts it only when
' the accessor has no parameters. Execute then wraps the class's fixed literal with
' IntegerType.Result, stores it on the accessor, marks the accessor resolved and returns the
' stored value.
Imports cyrevan.script.common

''' <summary>
'''第6自选星形
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShape6pointStarResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' This override adds exactly one entry to the inherited _actions collection. The zero-argument
    ''' action is therefore the only behaviour this resolver contributes itself.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' VOID goes to the action as its attribute flags. The action never reads them and passes
        ' them unchanged to the ElementResolverAction base constructor.
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    ''' <summary>
    ''' This is the script-facing name, in mixed case. Id below is the same text lower-cased behind
    ''' the office.msoautoshapetype prefix, so a rename must touch both or they drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShape6pointStar"
        End Get
    End Property

    ''' <summary>
    ''' This is the result type advertised at resolver level. It has to agree with the
    ''' IntegerType.Id given to the action's base constructor and with the kind of value Execute
    ''' builds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The resolver attaches to OfficeMsoAutoShapeTypeType values. The action receives the same id
    ''' as its subject, so both levels describe one pairing.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is shared so that code can reference it without an instance. Its form is
    ''' "office.msoautoshapetype." followed by Name in lower case, here ending in
    ''' msoshape6pointstar.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshape6pointstar"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the shared Id, so a lookup through an instance and a lookup through the type
    ''' yield the identical string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The nested action holds the real behaviour: it accepts a zero-argument accessor and always
    ''' produces the literal 147.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base constructor receives, in order, the action name "noparam", the caller's
        ''' attributes, the subject type id and the result type id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' This is the acceptance test for a call. Only Has0Params is consulted, so resolver, scope
        ''' and context have no influence, and a call written with any argument is refused.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute ignores every argument except accessor. Its outcome depends solely on the
        ''' literal below and cannot vary between calls.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For msoShape6pointStar the literal is 147. IntegerType.Result wraps it into the
            ' script's integer result form.
            Dim result = IntegerType.Result(147)
            ' The value is placed on the accessor before the resolved flag is raised, so anything
            ' that sees resolved = True finds the result already present.
            accessor.result = result
            ' Setting resolved marks this accessor as finished by this action.
            accessor.resolved = True
            ' This returns the accessor field just assigned, not a fresh wrapper, so the caller
            ' and the accessor refer to the same result object.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Every resolver in this set uses the image key "constant", which labels them as fixed values.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''第7自选星形
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShape7pointStarResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' As with the six-point star, this registers one action only. Registering a second action here
    ''' would give the resolver another way to match a call.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    ''' <summary>
    ''' Scripts write "msoShape7pointStar". The lowercase twin of this name forms the tail of Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShape7pointStar"
        End Get
    End Property

    ''' <summary>
    ''' The result type is integer, matching the IntegerType.Result built in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject type is the auto-shape type, the same one passed to this class's action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is the prefix followed by msoshape7pointstar, which is Name lower-cased. Keep it in
    ''' step with Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshape7pointstar"
        End Get
    End Property

    ''' <summary>
    ''' TypeId exposes the shared Id through the instance.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Each resolver nests its own action_noparam. The outer class qualifies the name, so these are
    ''' distinct types despite sharing a simple name.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params is the only criterion. Trace: msoShape7pointStar with no arguments gives
        ''' True, and with one argument gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Continuing the accepted case, Execute builds the integer below and leaves it on the
        ''' accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This resolver returns 148, one above the six-point star's 147.
            Dim result = IntegerType.Result(148)
            accessor.result = result
            ' The flag is raised after result is stored, keeping the same order as every other
            ' action here.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Image key "constant", the same as its siblings.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''第8自选星形
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShape8pointStarResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the single zero-argument action and nothing else.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    ''' <summary>
    ''' Name differs from its neighbours only in the point count. Copying a class therefore means
    ''' updating Name, Id and the literal together.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShape8pointStar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The eight-point star's Id is built the same way as the six- and seven-point ids.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshape8pointstar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the accessor has no parameters. The If/Return pair behaves the
        ''' same as returning Has0Params directly.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 93, far below the 147 and 148 of the six- and seven-point stars. The literals
            ' do not follow point count, so each must be set on its own.
            Dim result = IntegerType.Result(93)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Marks this resolver as a constant for image lookup.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''返回
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonBackorPreviousResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action through which the back-or-previous constant resolves.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name of the back-or-previous button constant. "Backor" is written as one word and
            ' must stay that way to match Id.
            Return "msoShapeActionButtonBackorPrevious"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The tail is "backorprevious", which is exactly Name lower-cased.
            Return "office.msoautoshapetype.msoshapeactionbuttonbackorprevious"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a parameterless accessor; any argument makes it return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Produces 129. Across the twelve action-button resolvers here, each value from 125 to
            ' 136 appears once.
            Dim result = IntegerType.Result(129)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Image key "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''开始
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonBeginningResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action registered, the same pattern as the other resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the beginning button.
            Return "msoShapeActionButtonBeginning"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercase Id ending in msoshapeactionbuttonbeginning.
            Return "office.msoautoshapetype.msoshapeactionbuttonbeginning"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The zero-parameter check is the only gate; context is not examined.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 131, between back-or-previous (129) and end (132).
            Dim result = IntegerType.Result(131)
            accessor.result = result
            accessor.resolved = True
            ' Returns the stored accessor result.
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''自定义
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonCustomResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the custom button's single action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the custom action button.
            Return "msoShapeActionButtonCustom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id follows the prefix-plus-lowercase-name rule.
            Return "office.msoautoshapetype.msoshapeactionbuttoncustom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Rejects any call that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 125, the lowest value in the action-button range.
            Dim result = IntegerType.Result(125)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''文件
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonDocumentResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action for the document button.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the document action button.
            Return "msoShapeActionButtonDocument"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttondocument.
            Return "office.msoautoshapetype.msoshapeactionbuttondocument"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when Has0Params is true.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 134.
            Dim result = IntegerType.Result(134)
            accessor.result = result
            ' Marks the accessor resolved after its result is set.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''结束
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonEndResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the end button's single action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the end action button.
            Return "msoShapeActionButtonEnd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttonend.
            Return "office.msoautoshapetype.msoshapeactionbuttonend"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter gate, identical to the other actions.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 132, one above beginning's 131.
            Dim result = IntegerType.Result(132)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''前进或下一项
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonForwardorNextResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the forward-or-next button's single action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "ForwardorNext" keeps the lowercase "or" joined, mirroring BackorPrevious.
            Return "msoShapeActionButtonForwardorNext"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttonforwardornext.
            Return "office.msoautoshapetype.msoshapeactionbuttonforwardornext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only parameterless calls.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 130, one above back-or-previous's 129.
            Dim result = IntegerType.Result(130)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''帮助
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonHelpResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action for the help button.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the help action button.
            Return "msoShapeActionButtonHelp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttonhelp.
            Return "office.msoautoshapetype.msoshapeactionbuttonhelp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter gate.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 127.
            Dim result = IntegerType.Result(127)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''第一张幻灯片
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonHomeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action for the home button.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the home action button.
            Return "msoShapeActionButtonHome"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttonhome.
            Return "office.msoautoshapetype.msoshapeactionbuttonhome"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Refuses calls with arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 126, one above custom's 125.
            Dim result = IntegerType.Result(126)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''信息
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonInformationResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action for the information button.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the information action button.
            Return "msoShapeActionButtonInformation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttoninformation.
            Return "office.msoautoshapetype.msoshapeactionbuttoninformation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a zero-parameter accessor.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 128, one above help's 127.
            Dim result = IntegerType.Result(128)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''影片
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonMovieResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action for the movie button.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the movie action button.
            Return "msoShapeActionButtonMovie"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttonmovie.
            Return "office.msoautoshapetype.msoshapeactionbuttonmovie"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter gate.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 136, the highest value among the action buttons.
            Dim result = IntegerType.Result(136)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''返回
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonReturnResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action for the return button.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the return action button.
            Return "msoShapeActionButtonReturn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttonreturn.
            Return "office.msoautoshapetype.msoshapeactionbuttonreturn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only parameterless calls.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 133.
            Dim result = IntegerType.Result(133)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''声音
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeActionButtonSoundResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action for the sound button.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the sound action button.
            Return "msoShapeActionButtonSound"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapeactionbuttonsound.
            Return "office.msoautoshapetype.msoshapeactionbuttonsound"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter gate.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 135.
            Dim result = IntegerType.Result(135)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
'''弧形
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoShapeArcResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the arc resolver's single action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(ResolverActionAttributes.VOID)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for the arc shape constant.
            Return "msoShapeArc"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id ending in msoshapearc, the shortest tail in this set.
            Return "office.msoautoshapetype.msoshapearc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Like every action here, accepts a call only when it carries no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 25. This value lies outside both the star values (93, 147, 148) and the
            ' button range 125 to 136.
            Dim result = IntegerType.Result(25)
            accessor.result = result
            accessor.resolved = True
            ' Hands back the same object now held in accessor.result.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Image key "constant", shared with every resolver in this set.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
