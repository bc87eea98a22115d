' Exposes seventeen Excel interop enumeration members to the script engine as parameterless
' constants: fifteen from XlFileFormat and two from XlFillWith, each in its own resolver class.
' Every class is exported through MEF as an IElementResolver, so a composition container can
' gather them without a hand-written list. Each resolver gives its name, declares its enumeration
' type as the subject and Integer as the result, and registers one nested action in
' InitializeMetadata. That action accepts an access only when it has no parameters. Its Execute
' writes the enum value, wrapped by IntegerType.Result, into the accessor and marks the accessor
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports Microsoft.Office.Interop.Excel

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWJ2WD1Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds one action_noparam, tagged ResolverActionAttributes.Constant, to the inherited _actions
    ''' list. This nested action is the only code in the class that produces a value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    ''' <summary>
    ''' Name matches the interop enumeration member exactly, mixed case included, while Id below
    ''' uses the lowercased form.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWJ2WD1"
        End Get
    End Property

    ''' <summary>
    ''' The resolver yields an Integer. This matches the IntegerType.Result wrapper used in Execute
    ''' and the result type id passed to the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the XlFileFormat enumeration type, which groups this constant with the other
    ''' file-format members. The action's constructor repeats this id, so the two must stay equal.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key built from the "excel.xlfileformat." prefix and the lowercased Name: "xlWJ2WD1"
    ''' becomes "xlwj2wd1", which gives "excel.xlfileformat.xlwj2wd1". Because it is Shared, it can
    ''' be read without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlfileformat.xlwj2wd1"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id, so the instance key and the class-level key cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns this image key, which marks the entry as a constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action that turns a parameterless access into the enumeration value. Each resolver
    ''' declares its own copy, bound to its own enum member.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action name "noparam", the caller's attributes, the subject type id and
            ' the result type id, in that order, mirroring the outer resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a parameterless access. With no arguments, Has0Params is True and this
            ' returns True; with one or more arguments it falls through to False. The resolver,
            ' scope and context arguments are not consulted.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Stores the wrapped enum member on the accessor before raising the resolved flag, so
            ' by the time resolved is True the result field already holds the new value.
            accessor.result = IntegerType.Result(XlFileFormat.xlWJ2WD1)
            accessor.resolved = True
            ' Returns the same object just stored, so a caller can read either the return value or
            ' accessor.result.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWJ3FJ3Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same single-action setup as the other resolvers here. Only the enum member used in Execute
    ''' and the Name and Id strings differ from class to class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The display name is identical to the XlFileFormat member this resolver yields.
            Return "xlWJ3FJ3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The file-format enumeration type id places this resolver among the siblings that share the
    ''' ExcelXlFileFormatType subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name under the file-format prefix: "xlWJ3FJ3" gives
            ' "excel.xlfileformat.xlwj3fj3". If Name is renamed, this key has to be changed in
            ' step with it.
            Return "excel.xlfileformat.xlwj3fj3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId simply returns the shared Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These subject and result ids must match xlWJ3FJ3Resolver's SubjectTypeIds and
            ' ResultTypeIds; otherwise the action would be described differently from its
            ' resolver.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Trace: an access with zero arguments makes Has0Params True and the method returns
            ' True; any higher argument count returns False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' The value comes from the interop enumeration member XlFileFormat.xlWJ3FJ3, not from
            ' anything held in scope or context.
            accessor.result = IntegerType.Result(XlFileFormat.xlWJ3FJ3)
            accessor.resolved = True
            ' The return value is the same wrapped result now stored on the accessor.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWJ3Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the constant action. Apart from the enum member itself, it has nothing to
    ''' evaluate.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' "xlWJ3" is also the start of "xlWJ3FJ3" in the previous class. The two differ only
            ' as whole strings, and their Id values differ in the same way.
            Return "xlWJ3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result id, the same as every other resolver in this file.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The "excel.xlfileformat." prefix followed by "xlwj3", the lowercased Name.
            Return "excel.xlfileformat.xlwj3"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The constructor fixes the action name as "noparam". The attributes come from
            ' InitializeMetadata, which passes Constant.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Zero arguments yields True; anything else yields False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Stores the wrapped XlFileFormat.xlWJ3 value first, and only then marks the accessor
            ' resolved.
            accessor.result = IntegerType.Result(XlFileFormat.xlWJ3)
            accessor.resolved = True
            ' Hands back the stored result object.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWK1ALLResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action with the Constant attribute; this resolver has no other way to produce a value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name keeps the enum member's casing, "xlWK1ALL", so it can be matched against
            ' the interop member by eye.
            Return "xlWK1ALL"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Subject id shared with every file-format resolver above; the two XlFillWith
            ' resolvers at the end of the file use a different one.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "xlWK1ALL" lowercased to "xlwk1all" and prefixed, giving
            ' "excel.xlfileformat.xlwk1all".
            Return "excel.xlfileformat.xlwk1all"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Constant image key, identical across this file.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject before result in the base constructor call: ExcelXlFileFormatType.Id, then
            ' IntegerType.Id.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' An accessor that carries any parameter is rejected here; only the empty-parameter
            ' form is accepted.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Wraps XlFileFormat.xlWK1ALL as an Integer result, then flags the accessor as
            ' resolved on the next line.
            accessor.result = IntegerType.Result(XlFileFormat.xlWK1ALL)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWK1FMTResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the sole constant action to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Matches the interop member name "xlWK1FMT" exactly.
            Return "xlWK1FMT"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This resolver belongs to the file-format enumeration subject.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Derived from Name: "xlWK1FMT" becomes "excel.xlfileformat.xlwk1fmt".
            Return "excel.xlfileformat.xlwk1fmt"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Keeps the instance TypeId equal to the shared Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids passed here repeat those of the enclosing xlWK1FMTResolver, so the action
            ' and its resolver describe the same conversion.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on Has0Params: True when there are no arguments, False
            ' otherwise.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' The result is the enumeration constant wrapped by IntegerType.Result; no argument or
            ' scope value affects it.
            accessor.result = IntegerType.Result(XlFileFormat.xlWK1FMT)
            accessor.resolved = True
            ' Returns what was just assigned to accessor.result.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWK1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant action registration, identical in shape to its siblings.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' "xlWK1" is also the start of "xlWK1ALL" and "xlWK1FMT"; each is a separate resolver
            ' with its own enum member.
            Return "xlWK1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject id is ExcelXlFileFormatType.Id, as for the other file-format constants.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "excel.xlfileformat.xlwk1", the lowercased Name under the file-format prefix.
            Return "excel.xlfileformat.xlwk1"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "noparam", the given attributes, the file-format subject id and the Integer
            ' result id.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Only a bare access with no arguments is accepted; one argument or more returns
            ' False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Sets the wrapped XlFileFormat.xlWK1 value before marking the accessor resolved, so
            ' the result is in place before the flag is raised.
            accessor.result = IntegerType.Result(XlFileFormat.xlWK1)
            accessor.resolved = True
            ' Returns the same stored object.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWK3FM3Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action is tagged Constant, like every resolver in this file.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The display name mirrors the enumeration member "xlWK3FM3".
            Return "xlWK3FM3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The XlFileFormat subject groups this resolver with the other file-format constants.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "xlWK3FM3" lowercased and prefixed: "excel.xlfileformat.xlwk3fm3".
            Return "excel.xlfileformat.xlwk3fm3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Forwards to Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids must stay equal to this resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params decides the outcome alone: True gives True; False reaches the final
            ' return and gives False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Wraps XlFileFormat.xlWK3FM3; the resolver, scope and context arguments are ignored.
            accessor.result = IntegerType.Result(XlFileFormat.xlWK3FM3)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWK3Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Appends the one constant action to the inherited list.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' "xlWK3" is also the start of "xlWK3FM3"; the two are kept apart as whole names and
            ' Ids.
            Return "xlWK3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Shares the file-format subject id with the resolvers above.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Gives "excel.xlfileformat.xlwk3" from Name "xlWK3".
            Return "excel.xlfileformat.xlwk3"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The argument order is action name, attributes, subject id, result id.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' The parameterless form is the only accepted shape; arguments cause a False result.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Stores the XlFileFormat.xlWK3 value wrapped as an Integer result, then sets
            ' resolved.
            accessor.result = IntegerType.Result(XlFileFormat.xlWK3)
            accessor.resolved = True
            ' The returned object is identical to accessor.result.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWK4Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the constant action for this enum member.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name equals the interop member "xlWK4".
            Return "xlWK4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' File-format enumeration subject.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased Name "xlwk4" follows the "excel.xlfileformat." prefix.
            Return "excel.xlfileformat.xlwk4"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Mirrors the outer resolver's subject and result type ids.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only when the access has zero parameters.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Wraps XlFileFormat.xlWK4 and stores it before the resolved flag is set below.
            accessor.result = IntegerType.Result(XlFileFormat.xlWK4)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWKSResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One Constant-tagged action is the whole behaviour of this resolver.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The display name is copied verbatim from the enum member "xlWKS".
            Return "xlWKS"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Subject is the XlFileFormat enumeration type.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "xlWKS" lowercased to "xlwks" under the file-format prefix.
            Return "excel.xlfileformat.xlwks"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action's ids repeat those of xlWKSResolver.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params True gives True; with any argument present the method returns False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' The result depends only on XlFileFormat.xlWKS, so every accepted call yields the
            ' same value.
            accessor.result = IntegerType.Result(XlFileFormat.xlWKS)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWorkbookDefaultResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant action registration.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name is mixed case, "xlWorkbookDefault", while Id lowercases every letter.
            Return "xlWorkbookDefault"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This resolver uses the file-format subject, though its member is a default choice
            ' rather than a named legacy format.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "xlWorkbookDefault" lowercased in full becomes "xlworkbookdefault", giving
            ' "excel.xlfileformat.xlworkbookdefault".
            Return "excel.xlfileformat.xlworkbookdefault"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId and Id return the same string.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the file-format subject id and the Integer result id after the name and
            ' attributes.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' A call with arguments is not handled by this action; only the empty-argument case
            ' returns True.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Wraps XlFileFormat.xlWorkbookDefault; the integer behind the member comes from the
            ' interop enumeration, not from this code.
            accessor.result = IntegerType.Result(XlFileFormat.xlWorkbookDefault)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWorkbookNormalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Adds the constant action.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' "xlWorkbookNormal" keeps the casing of the enum member.
            Return "xlWorkbookNormal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' File-format subject, like the other workbook constants.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Full lowercase: "xlworkbooknormal" under "excel.xlfileformat.".
            Return "excel.xlfileformat.xlworkbooknormal"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids as declared by the enclosing resolver.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters is accepted; anything else is refused with False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Stores XlFileFormat.xlWorkbookNormal wrapped as an Integer result, then marks the
            ' accessor resolved.
            accessor.result = IntegerType.Result(XlFileFormat.xlWorkbookNormal)
            accessor.resolved = True
            ' Returns the stored result.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWorks2FarEastResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant action registration for this member.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name matches the interop member "xlWorks2FarEast", digit included.
            Return "xlWorks2FarEast"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The XlFileFormat subject id.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercasing "xlWorks2FarEast" leaves the digit unchanged and gives
            ' "excel.xlfileformat.xlworks2fareast".
            Return "excel.xlfileformat.xlworks2fareast"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Constructs the action with the file-format subject and Integer result ids.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Returns True for a parameterless access and False for any other.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Wraps XlFileFormat.xlWorks2FarEast; no input influences the value.
            accessor.result = IntegerType.Result(XlFileFormat.xlWorks2FarEast)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWQ1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One constant action, appended to _actions.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The display name equals the enum member "xlWQ1".
            Return "xlWQ1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Groups the resolver under the file-format subject.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "excel.xlfileformat.xlwq1", derived from Name by lowercasing.
            Return "excel.xlfileformat.xlwq1"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The same id pair as xlWQ1Resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Rejects any access with parameters; only the empty form returns True.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Result first, resolved flag second, so the flag is raised only once the value is in
            ' place.
            accessor.result = IntegerType.Result(XlFileFormat.xlWQ1)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' http://msdn.microsoft.com/en-us/library/microsoft.office.interop.excel.xlfileformat(v=office.15).aspx
''' the FileFormat parameter for several methods such as Worksheet.SaveAs
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlXMLSpreadsheetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Last of the file-format resolvers; it registers the same constant action.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Mixed-case name taken from the enum member "xlXMLSpreadsheet".
            Return "xlXMLSpreadsheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The file-format subject id, the same one used by the fourteen resolvers before it.
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "xlXMLSpreadsheet" lowercased in full, acronym included, gives
            ' "excel.xlfileformat.xlxmlspreadsheet".
            Return "excel.xlfileformat.xlxmlspreadsheet"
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

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Ids match the outer resolver: file-format subject, Integer result.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' True only with zero parameters.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Wraps XlFileFormat.xlXMLSpreadsheet as the Integer result.
            accessor.result = IntegerType.Result(XlFileFormat.xlXMLSpreadsheet)
            accessor.resolved = True
            ' Returns the stored result object.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' the XlFillWith constants
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFillWithAllResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The first XlFillWith resolver uses the same single constant action as the file-format
        ' ones.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name equals the XlFillWith member "xlFillWithAll".
            Return "xlFillWithAll"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer result, as for the file-format constants.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject changes here to ExcelXlFillWithType.Id, which separates these constants
            ' from the XlFileFormat group; the action constructor below must use the same id.
            Return ExcelXlFillWithType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The prefix switches to "excel.xlfillwith.": "xlFillWithAll" lowercased gives
            ' "excel.xlfillwith.xlfillwithall".
            Return "excel.xlfillwith.xlfillwithall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Forwards to the shared Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The same "constant" image key as the file-format resolvers.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes ExcelXlFillWithType.Id instead of the file-format id, in step with this
            ' resolver's SubjectTypeIds.
            MyBase.New("noparam", attributes, ExcelXlFillWithType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only parameterless access, as the file-format actions do.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Draws from the XlFillWith enumeration rather than XlFileFormat and wraps
            ' XlFillWith.xlFillWithAll as an Integer.
            accessor.result = IntegerType.Result(XlFillWith.xlFillWithAll)
            accessor.resolved = True
            ' Returns the stored result object.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' the XlFillWith constants
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFillWithContentsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the constant action for the second XlFillWith member.
        Me._actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The name matches the member "xlFillWithContents".
            Return "xlFillWithContents"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' XlFillWith subject id, shared only with xlFillWithAllResolver in this file.
            Return ExcelXlFillWithType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "excel.xlfillwith.xlfillwithcontents", the lowercased Name under the fill-with
            ' prefix.
            Return "excel.xlfillwith.xlfillwithcontents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId mirrors the shared Id.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the fill-with subject id and the Integer result id, matching the enclosing
            ' resolver.
            MyBase.New("noparam", attributes, ExcelXlFillWithType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
               ByVal scope As common.Scope, ByVal context As ElementContext, _
               ByVal accessor As ElementAccessor) As Boolean
            ' With no arguments Has0Params is True and this returns True; an argument list leads
            ' to False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                           ByVal scope As common.Scope, ByVal context As ElementContext, _
                                           ByVal accessor As ElementAccessor) As Object

            ' Wraps XlFillWith.xlFillWithContents and stores it before the resolved flag is set.
            accessor.result = IntegerType.Result(XlFillWith.xlFillWithContents)
            accessor.resolved = True
            ' Returns the same object now held in accessor.result.
            Return accessor.result
        End Function

    End Class
End Class
