Option Strict On
Option Explicit On

Imports System.ComponentModel

Friend Enum MyResourcesImages
    <Description("")>
    empty = 0
End Enum
