' Placeholder until the stand-in's own files are written.
