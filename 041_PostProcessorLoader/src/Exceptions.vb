''' <summary>
''' Defines four exception types, each of which adds no state and whose three constructors pass
''' nothing, a message, or a message plus inner exception straight to the base class. Three derive
''' from PostProcessorException, so one Catch of that type handles them all. TranslatorException
''' derives directly from Exception and falls outside that group.
''' </summary>
<Welvevik.VB.Comments.VBXmlCommentAttribute("Exception class for Rules class.")> Public Class RulesException
    Inherits PostProcessorException
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception.")> Public Sub New()
        MyBase.New()
    End Sub
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception with a message.")> Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    ''' <summary>
    ''' Keep the underlying failure as innerException so its own message and stack trace are still
    ''' there when the error is reported.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception with a message and an Inner Exception.")> Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
''' <summary>
''' Same three-constructor pattern as RulesException. The distinct type lets a Catch clause tell
''' these failures apart from rules failures while they still share the PostProcessorException base.
''' </summary>
<Welvevik.VB.Comments.VBXmlCommentAttribute("Exception class for frmLoader.")> Public Class RulesProviderException
    Inherits PostProcessorException
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception.")> Public Sub New()
        MyBase.New()
    End Sub
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception with a message.")> Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception with a message and an Inner Exception.")> Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
''' <summary>
''' Inherits System.Exception rather than PostProcessorException, so a handler that catches only
''' PostProcessorException lets this exception pass on to an outer handler.
''' </summary>
<Welvevik.VB.Comments.VBXmlCommentAttribute("Exception class for frmLoader.")> Public Class TranslatorException
    Inherits Exception
    ''' <summary>
    ''' With no message given, Exception supplies its own generic default text.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception.")> Public Sub New()
        MyBase.New()
    End Sub
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception with a message.")> Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception with a message and an Inner Exception.")> Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
''' <summary>
''' Adds no members, so only its type tells it apart when caught, and a PostProcessorException
''' handler still catches it.
''' </summary>
<Welvevik.VB.Comments.VBXmlCommentAttribute("Exception class for frmLoader.")> Public Class TranslatorManagerException
    Inherits PostProcessorException
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception.")> Public Sub New()
        MyBase.New()
    End Sub
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception with a message.")> Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Basic exception with a message and an Inner Exception.")> Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
