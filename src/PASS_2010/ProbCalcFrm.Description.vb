Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ProbCalcFrm
    Inherits System.Windows.Forms.Form
#Disable Warning BC42376 ' XML comment block is not a well-formed XML document
#Disable Warning BC42302 ' XML comment character '<' is not allowed in that context

    ' -----------------------------------------------------------------------------------
    '
    ' Form ProbCalcFrm
    '
    ' Description: Form used to enter parameters for probability calculations.
    '
    ' -----------------------------------------------------------------------------------

#Enable Warning BC42302 ' XML comment character '<' is not allowed in that context
#Enable Warning BC42376 ' XML comment block is not a well-formed XML document

End Class
End Namespace
