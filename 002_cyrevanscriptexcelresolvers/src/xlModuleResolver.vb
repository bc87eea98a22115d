' Maps the script name xlModule to the integer -4141 for the Excel constants type. Metadata setup
' registers a single Static action for the parameterless form. CanHandle admits only accessors
' with no parameters. Execute writes the integer to the accessor, marks it resolved and returns
' it. Name, Id and TypeId identify the constant, and the type ids state what it applies to and
' produces.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlModuleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The action is constructed with ResolverActionAttributes.Static and stored in the inherited
    ''' _actions collection.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlModule"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlmodule"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the shared Id, so both instance and static lookups give
    ''' "excel.constants.xlmodule".
    ''' </summary>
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

        ''' <summary>
        ''' The subject and result ids given to the base are ExcelConstantsType.Id and
        ''' IntegerType.Id, mirroring SubjectTypeIds and ResultTypeIds.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Object
            ' Stores -4141 unchanged; the sign is kept as is.
            Dim r As Result = IntegerType.Result(-4141)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
