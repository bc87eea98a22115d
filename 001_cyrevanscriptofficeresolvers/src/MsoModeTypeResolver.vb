' Turns MsoModeType, looked up on an Office subject, into a Result typed as OfficeMsoModeTypeType.
' That type id is the subject type of msoModeAutoDownResolver, msoModeModalResolver and
' msoModeModelessResolver, so their integer constants are reached through the value made here. The
' class is exported to MEF as an IElementResolver, and its metadata holds one parameterless
' action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class MsoModeTypeResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' The action gets no attributes, so it is not flagged IsConstant like the members of the mode
    ''' type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoModeType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoModeTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so it can be read without an instance, and TypeId forwards to it. Unlike Name, it is
    ''' all lowercase and prefixed with office.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msomodetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msomodetype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoModeTypeType.Id)
        End Sub


        ''' <summary>
        ''' Returns True only when Has0Params holds, and False for any access with arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds a Result with only TypeId set, then writes it to accessor.result and sets
        ''' resolved before returning it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim outcome As New Result With {.TypeId = OfficeMsoModeTypeType.Id}
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
