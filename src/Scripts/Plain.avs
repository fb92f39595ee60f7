# Plain AviSynth template for "Add to Encode List as script": the program writes the source
# clip's quoted full path in place of the marker on the line below.
DirectShowSource(%SourceFile%)
