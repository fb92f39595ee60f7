# Plain AviSynth template for "Add to Encode List as script": %SourceFile% becomes the quoted
# full path of the source clip.
DirectShowSource(%SourceFile%)
