// The filter's own native classes, declared opaque: their layout lives in the native half, and the
// managed code reaches their fields only through offsets.
internal struct CMP4Filter { }
internal struct CMP4InputPin { }
internal struct CMP4OutputPin { }
internal struct tAtom { }
internal struct CExpGolomb { }
internal struct CH264Util { }
