' Exposes MsoExtrusionColorType as an enumeration element of the Office subject type, exported
' through MEF as an IElementResolver. Its one registered action resolves only when the accessor
' has no parameters. It then leaves on the accessor a Result whose TypeId is
' OfficeMsoExtrusionColorTypeType. msoExtrusionColorAutomatic, msoExtrusionColorCustom and
' msoExtrusionColorTypeMixed take that type as their subject, so they sit beneath this element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoExtrusionColorTypeResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Enumeration)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoExtrusionColorType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoExtrusionColorTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Each of its constants extends this id with one more segment, for example
    ''' office.msoextrusioncolortype.msoextrusioncolorcustom.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoextrusioncolortype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MsoExtrusionColorTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoextrusioncolortype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here mirror SubjectTypeIds and ResultTypeIds
            ' above; change them together, or the action and its resolver will disagree.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoExtrusionColorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access with arguments gets False here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ' Resolving operator -, no params 
        '************************************************************************************************************************************
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result carries the enumeration's type id, the same id the three extrusion color
            ' constants report as their subject.
            Dim res = New Result()
            res.TypeId = OfficeMsoExtrusionColorTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
