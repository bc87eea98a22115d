' Declares a worksheet-function resolver named "HarMean" and exports it through MEF as an
' IElementResolver, so a composition container can discover it without a direct reference. When
' the base class asks for metadata, InitializeMetadata builds one action of the nested action
' type, gives it thirty parameters and stores it in the inherited _actions collection. The
' properties report fixed ids: the subject is ExcelWorksheetFunctionType and the result is
' DoubleType. The nested action accepts an element only when the element before it produced an
' Excel worksheet-function result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System.Diagnostics.CodeAnalysis

<Export(GetType(IElementResolver))> _
Partial Public Class HarMeanResolver
    Inherits AbstractExcelResolver

#Region "Actions"

    ''' <summary>
    ''' Builds a single action with thirty parameters, Arg1 to Arg30, appended in that order. Every
    ''' parameter uses ObjectType.Id and the same False flag, so they differ only by name and
    ''' position.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        With _actions
            ' No special action attributes are set. The parameters are added to this instance
            ' before it is placed in _actions.
            Dim a As New action_worksheetfunction_harmean(ResolverActionAttributes.None)
            Dim arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
            a.Add(arg1)
            Dim arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
            a.Add(arg2)
            Dim arg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
            a.Add(arg3)
            Dim arg4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
            a.Add(arg4)
            Dim arg5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
            a.Add(arg5)
            Dim arg6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
            a.Add(arg6)
            Dim arg7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
            a.Add(arg7)
            Dim arg8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
            a.Add(arg8)
            Dim arg9 = New ElementResolverParameter("Arg9", ObjectType.Id, False)
            a.Add(arg9)
            Dim arg10 = New ElementResolverParameter("Arg10", ObjectType.Id, False)
            a.Add(arg10)
            Dim arg11 = New ElementResolverParameter("Arg11", ObjectType.Id, False)
            a.Add(arg11)
            Dim arg12 = New ElementResolverParameter("Arg12", ObjectType.Id, False)
            a.Add(arg12)
            Dim arg13 = New ElementResolverParameter("Arg13", ObjectType.Id, False)
            a.Add(arg13)
            Dim arg14 = New ElementResolverParameter("Arg14", ObjectType.Id, False)
            a.Add(arg14)
            Dim arg15 = New ElementResolverParameter("Arg15", ObjectType.Id, False)
            a.Add(arg15)
            Dim arg16 = New ElementResolverParameter("Arg16", ObjectType.Id, False)
            a.Add(arg16)
            Dim arg17 = New ElementResolverParameter("Arg17", ObjectType.Id, False)
            a.Add(arg17)
            Dim arg18 = New ElementResolverParameter("Arg18", ObjectType.Id, False)
            a.Add(arg18)
            Dim arg19 = New ElementResolverParameter("Arg19", ObjectType.Id, False)
            a.Add(arg19)
            Dim arg20 = New ElementResolverParameter("Arg20", ObjectType.Id, False)
            a.Add(arg20)
            Dim arg21 = New ElementResolverParameter("Arg21", ObjectType.Id, False)
            a.Add(arg21)
            Dim arg22 = New ElementResolverParameter("Arg22", ObjectType.Id, False)
            a.Add(arg22)
            Dim arg23 = New ElementResolverParameter("Arg23", ObjectType.Id, False)
            a.Add(arg23)
            Dim arg24 = New ElementResolverParameter("Arg24", ObjectType.Id, False)
            a.Add(arg24)
            Dim arg25 = New ElementResolverParameter("Arg25", ObjectType.Id, False)
            a.Add(arg25)
            Dim arg26 = New ElementResolverParameter("Arg26", ObjectType.Id, False)
            a.Add(arg26)
            Dim arg27 = New ElementResolverParameter("Arg27", ObjectType.Id, False)
            a.Add(arg27)
            Dim arg28 = New ElementResolverParameter("Arg28", ObjectType.Id, False)
            a.Add(arg28)
            Dim arg29 = New ElementResolverParameter("Arg29", ObjectType.Id, False)
            a.Add(arg29)
            Dim arg30 = New ElementResolverParameter("Arg30", ObjectType.Id, False)
            a.Add(arg30)
            ' Runs only after all thirty Add calls, so the action enters _actions with its full
            ' parameter list.
            .Add(a)
        End With
    End Sub

#End Region

    ''' <summary>
    ''' This is the display name. TypeId below supplies the dotted id "excel.harmean".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "HarMean"
        End Get
    End Property

    ''' <summary>
    ''' This must match the subject id passed to the action base constructor, so the resolver and
    ''' its action agree on the input type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' This must match the result id passed to the action base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can get the resolver's type key without an instance. TypeId returns this
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.harmean"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return HarMeanResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' A lower-case key, separate from Name and Id.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "harmean"
        End Get
    End Property

    <SuppressMessage("Microsoft.Maintainability", "CA1501")> _
    Partial Public Class action_worksheetfunction_harmean
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the action under the name "worksheetfunction". It takes
            ' ExcelWorksheetFunctionType as the subject and DoubleType as the result, matching the
            ' outer resolver.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
     ByVal scope As Scope, ByVal context As ElementContext,
     ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous element's result is checked, and scope, context and
            ' resolver are ignored. For example, if the previous result has DoubleType.Id, the
            ' check returns False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
    End Class

End Class
