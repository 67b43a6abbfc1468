' The test project calls the program's own module and form (My.Forms.CLIP).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Tests")>
