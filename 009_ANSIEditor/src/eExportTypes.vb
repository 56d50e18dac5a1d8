''' <summary>
''' Numbering starts at 1, so the default of 0 names no export type. The menus and Save As use
''' other names for the same kinds; those are aliases of the first five.
''' </summary>
Public Enum eExportTypes
    [Image] = 1
    [Unicode] = 2
    [HTML] = 3
    [AVI] = 4
    [AnimatedGIF] = 5
    RumpusBBS = 6
    WildcatBBS = 7
    Picture = [Image]
    Bitmap = [Image]
    imgExport = [Image]
    TextDoc = [Unicode]
    textExport = [Unicode]
    HTMLDoc = [HTML]
    htmlExport = [HTML]
    Video = [AVI]
    videoExport = [AVI]
    gifExport = [AnimatedGIF]
End Enum
