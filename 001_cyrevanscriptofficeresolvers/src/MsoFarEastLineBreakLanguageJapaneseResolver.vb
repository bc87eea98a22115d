' Supplies the integer constant MsoFarEastLineBreakLanguageJapanese, valued 1041, beneath the
' MsoFarEastLineBreakLanguageID enumeration type. Exported through MEF as an IElementResolver, it
' registers one Constant action. The action's subject is OfficeMsoFarEastLineBreakLanguageIDType
' and its result is IntegerType. When the accessor has no parameters, CanHandle accepts and
' Execute stores IntegerType.Result(1041) on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFarEastLineBreakLanguageJapaneseResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFarEastLineBreakLanguageJapanese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the enumeration type, not OfficeType, so this constant belongs to
    ''' MsoFarEastLineBreakLanguageID.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFarEastLineBreakLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofareastlinebreaklanguageid.msofareastlinebreaklanguagejapanese"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MsoFarEastLineBreakLanguageJapaneseResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' "constant" is the image key shared with the other constant resolvers in this set.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFarEastLineBreakLanguageIDType.Id, IntegerType.Id)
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
            ' Example: reading MsoFarEastLineBreakLanguageJapanese with no arguments yields an
            ' integer Result of 1041, regardless of scope or context; the value is set on the
            ' accessor, the accessor is flagged resolved, and the value is then read back as the
            ' return value.
            Dim res As Result = IntegerType.Result(1041)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
