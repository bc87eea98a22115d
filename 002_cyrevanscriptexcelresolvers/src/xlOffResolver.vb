' Resolves xlOff to the integer -4146 for subjects of the Excel constants type. Initialisation
' adds one Static action that handles only the no-parameter form. That action's Execute writes the
' integer onto the accessor, flags it resolved and returns the stored result. The resolver's
' properties report its name, shared Id, type ids and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF composition discovers this class through the IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlOffResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlOff"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 'resolves to type
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String 'applies to type
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    ''' <summary>
    ''' The lower-case dotted identifier; Name keeps the mixed-case "xlOff".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xloff"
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

    'MEMBERS - METHODS
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Boolean
            ' Only an accessor with no parameters is handled, so xlOff(1) is declined.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Object
            ' Yields -4146. This differs from xlOn, whose value is 1, so the pair is not a plain
            ' negation.
            Dim r As Result = IntegerType.Result(-4146)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
