// The filter's own native classes, declared opaque: their layout lives in the native half, and the
// managed code reaches their fields only through offsets.
internal struct CSplitterFilter { }
internal struct CSplitterInputPin { }
internal struct CSplitterOutputPin { }
internal struct QBoxParser { }
internal struct QBox { }
internal struct CExpGolomb { }
internal struct CH264Util { }
