' Exposes Excel enumeration types and their named members to the script engine as resolvers that
' MEF discovers through Export(GetType(IElementResolver)). Four type resolvers (XlEditionType,
' XlEnableCancelKey, XlEnableSelection, XlEndStyleCap) take an ExcelType subject. Each returns a
' value-less Result that carries only that enum's type id. Each member resolver takes that enum
' type id as its subject and returns a fixed IntegerType result, so the link from enum to member
' is made purely by matching the string ids in SubjectTypeIds, ResultTypeIds and the action
' constructor. Every resolver registers exactly one nested action_noparam in InitializeMetadata,
' and that action accepts only parameterless access.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports UIAOffice

''' <summary>
''' Exported clsid "excel.xleditiontype" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class XlEditionTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A public parameterless constructor lets MEF create this exported part; all setup is left to
    ''' the base constructor and to InitializeMetadata.
    ''' </summary>
    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Registers the only action this resolver has; passing Nothing as the attributes sets this
    ''' type-level resolver apart from the member resolvers below, which all pass
    ''' ResolverActionAttributes.Publish.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Inside this class the name action_noparam binds to the nested class declared below, not
        ' to the identically named classes in the other resolvers, so each resolver gets its own
        ' subject and result ids.
        Dim action As action_noparam = New action_noparam(Nothing)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlEditionType"
        End Get
    End Property

    ''' <summary>
    ''' This id must equal the SubjectTypeIds of xlPublisherResolver and xlSubscriberResolver; all
    ''' three read ExcelXlEditionTypeType.Id, so changing the id in that one type keeps them in
    ''' step.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlEditionTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the Excel root type, so this resolver is offered for ExcelType values rather
    ''' than for an enum type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Shared, so other code can read XlEditionTypeResolver.Id without an instance; TypeId
            ' returns this same string, which makes this the single place the clsid is spelled.
            Return "excel.xleditiontype"
        End Get
    End Property
    ''' <summary>
    ''' Instance-level view of the shared Id, required by the base class contract.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Type resolvers use their lowercased type name as the image key, while every member
            ' resolver in this file uses "constant".
            Return "xleditiontype"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the action name, the attributes, subject ExcelType.Id and result
            ' ExcelXlEditionTypeType.Id; these mirror the resolver's own SubjectTypeIds and
            ' ResultTypeIds, so if one pair changes the other has to follow.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlEditionTypeType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Accepts only an accessor with no parameters; any argument makes CanHandle return
            ' False, so a call such as XlEditionType(1) is not handled by this action.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Builds a Result whose only field set is TypeId, a typed marker with no value; that type
        ''' id is the subject that xlPublisherResolver and xlSubscriberResolver accept.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim actionResult As New Result() With {.TypeId = ExcelXlEditionTypeType.Id}
            ' The result is stored on the accessor and Resolved is set to True before returning,
            ' so the caller can read the outcome either from the accessor or from the return
            ' value.
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xleditiontype.xlpublisher" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlPublisherResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' ResolverActionAttributes.Publish is passed here, unlike in the type resolver, so this
    ''' constant action carries that flag.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPublisher"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is a plain integer rather than another enum type, so resolution for this
            ' member yields a number.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the id that XlEditionTypeResolver produces as its result, which ties
            ' this constant to that enum.
            Return ExcelXlEditionTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' The clsid is the parent enum's clsid followed by the member name in lower case; the
            ' same pattern holds for every member resolver in the file.
            Return "excel.xleditiontype.xlpublisher"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' All member resolvers share the "constant" image key, whichever enum they belong to.
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Relative to the type resolver's action, the ids move one step along the chain: the
            ' subject is ExcelXlEditionTypeType.Id and the result is IntegerType.Id.
            MyBase.New("noparam", attributes, ExcelXlEditionTypeType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The same zero-parameter rule applies; a member reference that carries arguments
            ' falls through to False.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Reads nothing from the resolver, scope, context or subject, so every call returns an
        ''' equal result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' IntegerType.Result wraps the constant 1; xlSubscriber under the same enum yields 2,
            ' so the two members stay distinguishable.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xleditiontype.xlsubscriber" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlSubscriberResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Flagged with Publish like every other member resolver; only the four type resolvers pass
        ' Nothing.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSubscriber"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares its subject id with xlPublisherResolver; the two differ only in Name, Id and
            ' the constant they return.
            Return ExcelXlEditionTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Must differ from "excel.xleditiontype.xlpublisher", since TypeId is the only id
            ' value that separates the two classes.
            Return "excel.xleditiontype.xlsubscriber"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Constructor ids match xlPublisherResolver's action: enum type in, integer out.
            MyBase.New("noparam", attributes, ExcelXlEditionTypeType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 2; editing this literal changes what scripts receive for xlSubscriber and
            ' nothing else.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlenablecancelkey" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class XlEnableCancelKeyResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Nothing is passed as attributes, matching the other type-level resolvers; its members
        ' below pass Publish.
        Dim action As action_noparam = New action_noparam(Nothing)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlEnableCancelKey"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ExcelXlEnableCancelKeyType.Id is the result here and the subject of
            ' xlDisabledResolver, xlErrorHandlerResolver and xlInterruptResolver.
            Return ExcelXlEnableCancelKeyType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Like the other type resolvers, this one hangs off ExcelType.
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Serves as the prefix of the three member clsids below it, for example
            ' "excel.xlenablecancelkey.xldisabled".
            Return "excel.xlenablecancelkey"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Image key follows the lowercased type name convention of the type resolvers.
            Return "xlenablecancelkey"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlEnableCancelKeyType.Id repeat the resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlEnableCancelKeyType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Parameterless access only; otherwise this action declines.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Marker Result with TypeId set to ExcelXlEnableCancelKeyType.Id and no value, so the
            ' next member access is resolved against this enum's members.
            Dim actionResult As New Result() With {.TypeId = ExcelXlEnableCancelKeyType.Id}
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlenablecancelkey.xldisabled" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlDisabledResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Publish-flagged constant action, the same shape as every member resolver.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDisabled"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the cancel-key enum id, so this member can only apply after
            ' XlEnableCancelKey has produced a result of that type.
            Return ExcelXlEnableCancelKeyType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Lowercase dotted clsid: enum part, then member part.
            Return "excel.xlenablecancelkey.xldisabled"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Enum id in, integer id out, in that argument order; swapping them would invert the
            ' action's declared types.
            MyBase.New("noparam", attributes, ExcelXlEnableCancelKeyType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Zero-parameter check, the same rule as the other actions.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 0; zero is a real member value here and not an unset default, so code that
            ' reads this result must not treat 0 as missing.
            Dim actionResult As Result = IntegerType.Result(0)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlenablecancelkey.xlerrorhandler" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlErrorHandlerResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' One action only; it is added to the _actions collection inherited from the base class.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlErrorHandler"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as xlDisabledResolver and xlInterruptResolver, so all three members
            ' belong to one enum.
            Return ExcelXlEnableCancelKeyType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Distinct from its siblings only by the final segment "xlerrorhandler".
            Return "excel.xlenablecancelkey.xlerrorhandler"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Ids match the other cancel-key members' actions exactly.
            MyBase.New("noparam", attributes, ExcelXlEnableCancelKeyType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 2; within this enum the members map to 0 (xlDisabled), 1 (xlInterrupt) and 2
            ' (xlErrorHandler), so no two share a value.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlenablecancelkey.xlinterrupt" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlInterruptResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' The member resolver pattern again: a single Publish-flagged noparam action.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlInterrupt"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the cancel-key enum id, as for the other two members.
            Return ExcelXlEnableCancelKeyType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlenablecancelkey.xlinterrupt"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Enum type in, IntegerType out.
            MyBase.New("noparam", attributes, ExcelXlEnableCancelKeyType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 1, the middle value of the cancel-key members' 0, 1 and 2.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlenableselection" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class XlEnableSelectionResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Type-level resolver, so Nothing rather than Publish.
        Dim action As action_noparam = New action_noparam(Nothing)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlEnableSelection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ExcelXlEnableSelectionType.Id links this resolver to xlNoRestrictions, xlNoSelection
            ' and xlUnlockedCells, which take it as subject.
            Return ExcelXlEnableSelectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Prefix for the three selection member clsids below.
            Return "excel.xlenableselection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlenableselection"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Root ExcelType in, selection enum id out.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlEnableSelectionType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only a parameterless reference matches.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Value-less marker Result carrying only the selection enum's type id.
            Dim actionResult As New Result() With {.TypeId = ExcelXlEnableSelectionType.Id}
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlenableselection.xlnorestrictions" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlNoRestrictionsResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNoRestrictions"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The selection enum id is the subject, so xlNoRestrictions is resolved as a member of
            ' that enum.
            Return ExcelXlEnableSelectionType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' The clsid ends in "xlnorestrictions" to match Name in lower case.
            Return "excel.xlenableselection.xlnorestrictions"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The selection enum id flows in and IntegerType.Id flows out.
            MyBase.New("noparam", attributes, ExcelXlEnableSelectionType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 0, the same number xlDisabled returns; the two do not clash because their
            ' subject types differ.
            Dim actionResult As Result = IntegerType.Result(0)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlenableselection.xlnoselection" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlNoSelectionResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Same single-action Publish registration as the other members.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNoSelection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares its subject with the other two selection members.
            Return ExcelXlEnableSelectionType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Final segment "xlnoselection" distinguishes it from the other selection members.
            Return "excel.xlenableselection.xlnoselection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Constructor ids are the same as those of the other selection members' actions.
            MyBase.New("noparam", attributes, ExcelXlEnableSelectionType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns -4142; IntegerType.Result receives a negative constant, so any consumer of
            ' these integers has to accept values below zero.
            Dim actionResult As Result = IntegerType.Result(-4142)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlenableselection.xlunlockedcells" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlUnlockedCellsResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Publish-flagged noparam action, like the other members.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlUnlockedCells"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Third member keyed on the selection enum id.
            Return ExcelXlEnableSelectionType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' "xlunlockedcells" is the last segment, matching Name lowercased.
            Return "excel.xlenableselection.xlunlockedcells"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Enum id in, integer id out.
            MyBase.New("noparam", attributes, ExcelXlEnableSelectionType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 1, so the selection members map to 0, -4142 and 1, three distinct values.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlendstylecap.xlcap" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlCapResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' This member is declared before its enum's type resolver; declaration order does not matter,
    ''' because only the id strings connect the two.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCap"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' ExcelXlEndStyleCapType.Id is produced by XlEndStyleCapResolver further down and
            ' shared with xlNoCapResolver.
            Return ExcelXlEndStyleCapType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Built from the "excel.xlendstylecap" prefix defined by XlEndStyleCapResolver.Id.
            Return "excel.xlendstylecap.xlcap"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Takes the end-style-cap enum id and yields IntegerType.Id.
            MyBase.New("noparam", attributes, ExcelXlEndStyleCapType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Zero-parameter access only.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 1; xlNoCap under the same enum returns 2.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlendstylecap" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class XlEndStyleCapResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Type-level registration with Nothing attributes, matching the other three type
        ' resolvers.
        Dim action As action_noparam = New action_noparam(Nothing)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlEndStyleCap"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Result type shared with xlCapResolver and xlNoCapResolver as their subject.
            Return ExcelXlEndStyleCapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Starts from ExcelType, like every type resolver here.
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Parent clsid of "excel.xlendstylecap.xlcap" and "excel.xlendstylecap.xlnocap".
            Return "excel.xlendstylecap"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Lowercased type name, following the type-resolver convention.
            Return "xlendstylecap"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' ExcelType.Id in, ExcelXlEndStyleCapType.Id out, matching SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlEndStyleCapType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Parameterless only; any argument is rejected.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' The marker Result's TypeId is what lets xlCap and xlNoCap apply next.
            Dim actionResult As New Result() With {.TypeId = ExcelXlEndStyleCapType.Id}
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xlendstylecap.xlnocap" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlNoCapResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Publish flag, as for the other constant members.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNoCap"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as xlCapResolver.
            Return ExcelXlEndStyleCapType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Second member clsid under the end-style-cap prefix.
            Return "excel.xlendstylecap.xlnocap"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Represents resolver action without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Enum id to integer id, the same as xlCapResolver's action.
            MyBase.New("noparam", attributes, ExcelXlEndStyleCapType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns 2, distinct from xlCap's 1 under the same enum.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
