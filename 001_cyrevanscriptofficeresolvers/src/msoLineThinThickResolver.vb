' Resolves msoLineThinThick as a read-only integer constant of 3 on a subject typed
' OfficeMsoLineStyleType. The single action registered in InitializeMetadata accepts only
' argument-free use. Its Execute puts the fixed Result on the accessor, sets the resolved flag and
' hands the same result back to the caller.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Export under IElementResolver is what lets MEF composition find this resolver; removing it would
''' leave the class unregistered.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLineThinThickResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Readonly is forwarded to the action's base constructor as its attributes.
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineThinThick"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLineStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id nests under "office.msolinestyle.", the same prefix the thick-thin and
            ' thin-thin resolvers use.
            Return "office.msolinestyle.msolinethinthick"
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

#Region "action_0params"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLineStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The arguments resolver, scope and context are not consulted; the decision rests only
            ' on accessor.Has0Params, so a call with parameters gets False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The same integer 3 is returned by msoMenuAnimationSlide and
            ' msoMetaPropertyTypeCalculated, but under different subject type ids, so the subject
            ' is what tells them apart.
            Dim actionResult As Result = IntegerType.Result(3)
            accessor.result = actionResult
            ' resolved is set only after result holds the new value, and the returned object is
            ' read back from accessor.result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
