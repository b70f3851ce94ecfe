// Stand-in for the host API: EspritConstants.espDigitizeType (a host enumeration).
using System;
using System.Collections.Generic;

namespace EspritConstants
{
    public enum espDigitizeType
    {
        espLOC = 0,
        espLINE = 1,
        espCIRCLE = 2,
        espARC = 3,
        espSEG = 4,
        espCURVE = 5,
        espFEATURECHAIN = 6,
        espFEATUREPTOP = 7,
        espFEATURESET = 8,
        espFEATURE_RULED = 9,
        espDRAFT_ELLIPSE = 10,
        espANNOTATION = 11,
        espDIMENSION = 12,
        espHATCH = 13,
        espLEADER = 14,
        espSOLID = 15,
        espSTL = 16,
        espUCS = 17,
        espLOOKAT = 18,
        espPartInstance = 19,
        espDigitizeFace = 20,
        espDigitizeLoop = 21,
        espDigitizeEdge = 22,
        espDigitizeVertex = 23,
    }
}
