' Adds two MEF-exported member resolvers for the edition-options-option enum. Each takes a subject
' of type ExcelXlEditionOptionsOptionType.Id and returns a fixed IntegerType result. Each
' registers one Publish-flagged action that accepts only parameterless access. The action writes
' the result onto the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports UIAOffice

''' <summary>
''' Exported clsid "excel.xleditionoptionsoption.xlsendpublisher" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlSendPublisherResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Publish-flagged, like every member resolver; this file defines no type-level resolver
        ' for the enum.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSendPublisher"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is ExcelXlEditionOptionsOptionType.Id, so the value this member applies
            ' to must carry that type id.
            Return ExcelXlEditionOptionsOptionType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Clsid is the enum prefix "excel.xleditionoptionsoption" followed by the lowercased
            ' member name.
            Return "excel.xleditionoptionsoption.xlsendpublisher"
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
            ' Enum id in, IntegerType.Id out; keep these in line with SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlEditionOptionsOptionType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Any parameter makes this action decline.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Returns the constant 2 every time, independent of scope, context or subject.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
''' <summary>
''' Exported clsid "excel.xleditionoptionsoption.xlupdatesubscriber" resolver
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class xlUpdateSubscriberResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Same single-action registration as xlSendPublisherResolver.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Publish)
        Me._actions.Add(action)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlUpdateSubscriber"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares its subject id with xlSendPublisherResolver, so both belong to the same enum.
            Return ExcelXlEditionOptionsOptionType.Id
        End Get
    End Property
    ''' <summary>
    ''' Gets resolver type identifier.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Must stay different from "excel.xleditionoptionsoption.xlsendpublisher", since the
            ' id string is what tells the two resolvers apart.
            Return "excel.xleditionoptionsoption.xlupdatesubscriber"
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
            ' Same id pair as the sibling action: enum type to integer.
            MyBase.New("noparam", attributes, ExcelXlEditionOptionsOptionType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Also returns 2, the same number as xlSendPublisher, so a script cannot tell the two
            ' members apart by their integer value.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.Result = actionResult
            accessor.Resolved = True
            Return accessor.Result

        End Function
    End Class
End Class
