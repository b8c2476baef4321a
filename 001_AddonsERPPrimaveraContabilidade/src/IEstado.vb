''' <summary>
''' State shown by the grids' image combos. Each value is the image index in ImageListContaIcone,
''' the same as Util.LinhaEstadoEnum, so a LinhaEstadoEnum converts to it.
''' </summary>
Friend Enum IEstado
    Branco = Util.LinhaEstadoEnum.Aguarda
    Verde = Util.LinhaEstadoEnum.OK
End Enum
