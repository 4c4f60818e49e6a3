Namespace Recognizer
''' <summary>
''' The letters of a chain code. Each value is its letter's character code, so a letter compares
''' with Asc of a character: A to H are the directions up, up-right, right, down-right, down,
''' down-left, left and up-left, R a gap longer than MinLength and X a shorter one.
''' </summary>
Public Enum Codes
    A = 65
    B = 66
    C = 67
    D = 68
    E = 69
    F = 70
    G = 71
    H = 72
    R = 82
    X = 88
End Enum
End Namespace
